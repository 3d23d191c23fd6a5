// Stand-in for an SMTP server, written for this project: it listens on 127.0.0.1, accepts every message and keeps it (tries and tests of 019_ISEMailAuto).
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace SmtpRicevitore
{
    /// <summary>Messaggio ricevuto: mittente e destinatari della busta e testo (intestazioni e corpo).</summary>
    public sealed class MessaggioRicevuto
    {
        public string Mittente = String.Empty;
        public List<string> Destinatari = new List<string>();
        public string Dati = String.Empty;
    }

    /// <summary>
    /// Ricevitore SMTP su 127.0.0.1: risponde ai comandi HELO, EHLO, MAIL, RCPT, DATA, RSET,
    /// NOOP e QUIT, accetta ogni messaggio, lo conserva e, se è data una cartella, lo salva in un
    /// file .eml. Una sessione alla volta.
    /// </summary>
    public sealed class Ricevitore : IDisposable
    {
        readonly TcpListener m_l;
        readonly Thread m_t;
        readonly List<MessaggioRicevuto> m_msg = new List<MessaggioRicevuto>();

        /// <summary>Avvia il ricevitore sulla porta data (0: una porta libera).</summary>
        public Ricevitore(int porta)
        {
            m_l = new TcpListener(IPAddress.Loopback, porta);
            m_l.Start();
            m_t = new Thread(Ascolta);
            m_t.IsBackground = true;
            m_t.Start();
        }

        /// <summary>Porta di ascolto.</summary>
        public int Porta
        {
            get { return ((IPEndPoint)m_l.LocalEndpoint).Port; }
        }

        /// <summary>Cartella in cui salvare i messaggi (vuota: nessun file).</summary>
        public string Cartella { get; set; }

        /// <summary>Copia dei messaggi ricevuti finora.</summary>
        public List<MessaggioRicevuto> Messaggi
        {
            get
            {
                lock (m_msg)
                {
                    return new List<MessaggioRicevuto>(m_msg);
                }
            }
        }

        void Ascolta()
        {
            while (true)
            {
                TcpClient c;
                try
                {
                    c = m_l.AcceptTcpClient();
                }
                catch (Exception)
                {
                    return;
                }
                try
                {
                    using (c)
                    {
                        Sessione(c.GetStream());
                    }
                }
                catch (IOException)
                {
                }
            }
        }

        void Sessione(Stream s)
        {
            // Reading with ASCII turns every byte above 127 into a question mark, so 8-bit message
            // text is not kept as sent, as a real server would keep it.
            StreamReader rd = new StreamReader(s, Encoding.ASCII);
            StreamWriter wr = new StreamWriter(s, Encoding.ASCII);
            wr.NewLine = "\r\n";
            wr.AutoFlush = true;
            wr.WriteLine("220 127.0.0.1 SmtpRicevitore");
            MessaggioRicevuto m = new MessaggioRicevuto();
            string r;
            while ((r = rd.ReadLine()) != null)
            {
                string cmd = (r.Length >= 4 ? r.Substring(0, 4).ToUpperInvariant() : r.ToUpperInvariant());
                switch (cmd)
                {
                    case "HELO":
                    case "EHLO":
                        wr.WriteLine("250 127.0.0.1");
                        break;
                    // MAIL, RCPT and DATA are accepted in any order, DATA even with no sender or
                    // recipients, where RFC 5321 calls for a 503 reply to a bad sequence of
                    // commands.
                    case "MAIL":
                        m = new MessaggioRicevuto();
                        m.Mittente = Indirizzo(r);
                        wr.WriteLine("250 OK");
                        break;
                    case "RCPT":
                        m.Destinatari.Add(Indirizzo(r));
                        wr.WriteLine("250 OK");
                        break;
                    case "DATA":
                        wr.WriteLine("354 Fine con <CRLF>.<CRLF>");
                        StringBuilder sb = new StringBuilder();
                        // If the client disconnects before the lone dot, the text read so far is
                        // still stored as a message, whereas under RFC 5321 a message is accepted
                        // only after the final dot.
                        while ((r = rd.ReadLine()) != null && r != ".")
                        {
                            sb.Append(r.StartsWith("..") ? r.Substring(1) : r).Append("\r\n");
                        }
                        m.Dati = sb.ToString();
                        Conserva(m);
                        m = new MessaggioRicevuto();
                        wr.WriteLine("250 OK");
                        break;
                    case "RSET":
                        m = new MessaggioRicevuto();
                        wr.WriteLine("250 OK");
                        break;
                    case "NOOP":
                        wr.WriteLine("250 OK");
                        break;
                    case "QUIT":
                        wr.WriteLine("221 Chiusura");
                        return;
                    default:
                        wr.WriteLine("502 Comando non gestito");
                        break;
                }
            }
        }

        static string Indirizzo(string r)
        {
            int a = r.IndexOf('<');
            int b = r.IndexOf('>', Math.Max(a, 0));
            return (a >= 0 && b > a ? r.Substring(a + 1, b - a - 1) : r.Substring(r.IndexOf(':') + 1).Trim());
        }

        void Conserva(MessaggioRicevuto m)
        {
            int n;
            lock (m_msg)
            {
                m_msg.Add(m);
                n = m_msg.Count;
            }
            if (!String.IsNullOrEmpty(Cartella))
            {
                string nf = Path.Combine(Cartella, String.Format("messaggio_{0:yyyyMMdd_HHmmss}_{1}.eml", DateTime.Now, n));
                File.WriteAllText(nf, m.Dati, Encoding.ASCII);
                Console.WriteLine("Ricevuto da {0} per {1}: {2}", m.Mittente, String.Join(", ", m.Destinatari.ToArray()), nf);
            }
        }

        public void Dispose()
        {
            m_l.Stop();
        }
    }

    /// <summary>Avvio da riga di comando: SmtpRicevitore [porta [cartella]] (predefiniti 2525 e la cartella corrente).</summary>
    static class Programma
    {
        static void Main(string[] args)
        {
            int porta = (args.Length > 0 ? int.Parse(args[0]) : 2525);
            using (Ricevitore r = new Ricevitore(porta))
            {
                r.Cartella = (args.Length > 1 ? args[1] : Directory.GetCurrentDirectory());
                Console.WriteLine("In ascolto su 127.0.0.1:{0}, messaggi in {1}", r.Porta, r.Cartella);
                Thread.Sleep(Timeout.Infinite);
            }
        }
    }
}
