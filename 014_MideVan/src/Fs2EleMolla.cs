/*
 * Represents a single-node spring with translational stiffnesses along X and Y, a rotational
 * stiffness about Z, and the matching imposed displacements. All of these are stored in
 * Fs2EleMollaBase fields, which the properties here read and write directly. The class adds its
 * own constructors, cloning through the copy constructor, a type check on equality and an XML
 * wrapper element around the base data.
 */
using System;
using System.Xml;

namespace MideVan
{
	[Serializable]
	public sealed class Fs2EleMolla : Fs2EleMollaBase
	{
		/// <summary>
		/// The default spring has all three stiffnesses at zero, an empty name and no node.
		/// </summary>
		public Fs2EleMolla() : this(0.0, 0.0, 0.0)
		{
		}

		public Fs2EleMolla(double ktx, double kty, double krz) : this(ktx, kty, krz, "")
		{
		}

		public Fs2EleMolla(double ktx, double kty, double krz, string n) : this(ktx, kty, krz, n, null)
		{
		}

		public Fs2EleMolla(double ktx, double kty, double krz, string n, Fs2Nodo nod) : base(ktx, kty, krz, n, nod)
		{
		}

		public Fs2EleMolla(Fs2EleMolla m) : base(m)
		{
		}
		// 'Proprietà
		public double RigidezzaKtX
		{
			get { return this.m_ktx; }
			set { this.m_ktx = value; }
			}
		public double RigidezzaKtY
		{
			get { return this.m_kty; }
			set { this.m_kty = value; }
			}
		public double RigidezzaKrZ
		{
			get { return this.m_krz; }
			set { this.m_krz = value; }
			}
		public double SpostImpDtX
		{
			get { return this.m_dtx; }
			set { this.m_dtx = value; }
			}
		public double SpostImpDtY
		{
			get { return this.m_dty; }
			set { this.m_dty = value; }
			}
		public double SpostImpDrZ
		{
			get { return this.m_drz; }
			set { this.m_drz = value; }
			}
		public override Fs2Elemento Clone()
		{
			return new Fs2EleMolla(this);
			}
		/// <summary>
		/// Only a type check is added; every compared value lives in the base class.
		/// </summary>
		public override bool Equals(object obj)
		{
			if (!base.Equals(obj))
				return false;
			if (obj is null)
				return false;
			if (!(obj is Fs2EleMolla))
				return false;
			return true;
			}
		public static bool operator ==(Fs2EleMolla a, Fs2EleMolla b)
		{
			if (a is null)
				return b is null;
			return a.Equals(b);
			}
		public static bool operator !=(Fs2EleMolla a, Fs2EleMolla b)
		{
			return !(a == b);
			}
		// 'Converti
		public override void ConvertiInXml(XmlWriter wrt, string ns_uri)
		{
			wrt.WriteStartElement("Fs2EleMolla", ns_uri);
			wrt.WriteAttributeString("versione", ns_uri, "1.0");
			wrt.WriteAttributeString("tipo", ns_uri, GetType().FullName);
			base.ConvertiInXml(wrt, ns_uri);
			wrt.WriteEndElement();
			}
		public override void ConvertiDaXml(XmlReader rdr, string ns_uri)
		{
			if (rdr.NodeType != XmlNodeType.Element || rdr.LocalName != "Fs2EleMolla")
				throw new ErrXmlConvNomeElementoException("Fs2EleMolla", rdr.LocalName);
			// The attributes must be versione then tipo; a wrapper with no child returns before
			// the base data is read.
			if (!rdr.MoveToFirstAttribute() || rdr.LocalName != "versione")
				throw new ErrXmlConvAttributoMancanteException("Fs2EleMolla", "versione");
			if (rdr.Value != "1.0")
				throw new ErrXmlConvVersioneException("Fs2EleMolla", rdr.Value);
			if (!rdr.MoveToNextAttribute() || rdr.LocalName != "tipo")
				throw new ErrXmlConvAttributoMancanteException("Fs2EleMolla", "tipo");
			rdr.MoveToElement();
			int depth = rdr.Depth;
			rdr.Read();
			if (rdr.Depth <= depth)
				return;

			// Non-element nodes are skipped until the base element, which base.ConvertiDaXml then
			// reads.
			while (rdr.NodeType != XmlNodeType.Element)
				{
				rdr.Read();
				if (rdr.Depth <= depth)
					return;
				}
			base.ConvertiDaXml(rdr, ns_uri);
			XmlConv.XmlEsciDaElemento(rdr, depth);
			}
		/// <summary>
		/// With prefix "p" this returns "p:Fs2EleMolla"; a null or empty prefix returns the bare
		/// name.
		/// </summary>
		public static string NomeElementoXml(string ns_prefix)
		{
			if (String.IsNullOrEmpty(ns_prefix))
				return "Fs2EleMolla";
			else
				return ns_prefix + ":" + "Fs2EleMolla";
			}
		}
	}
