using System;
using System.Text;

namespace MideVan {
    /// <summary>
    /// Crittografia.
    /// </summary>
    public static class Crit {

        private static void CreaChiaveIV(string pwd, ref byte[] bytkey, ref byte[] bytiv) {
            // Crea chiave ed Iniziatori dall'hash SHA512 sulla password passata
            // Cykey viene creato utilizzando i primi 32 bytes
            // CyIV viene creato utilizzando i primi 16 bytes dalla posizione 32
            byte[] btpwd=System.Text.Encoding.UTF8.GetBytes(pwd);
            System.Security.Cryptography.SHA512Managed sh5=new System.Security.Cryptography.SHA512Managed();
            byte[] bthash=sh5.ComputeHash(btpwd);
            // Crea chiave
            bytkey=new byte[32];
            for(int i=0; i<=31; i++) bytkey[i]=bthash[i];
            // Crea Inizializzatori
            bytiv=new byte[16];
            for(int i=32; i<=47; i++) bytiv[i-32]=bthash[i];
        }

        private static System.Security.Cryptography.ICryptoTransform CreaEncr(string ch) {
            // Oggetto di encryption
            byte[] bytkey,bytiv;
            System.Security.Cryptography.Rijndael cy=System.Security.Cryptography.Rijndael.Create();
            bytkey=null;
            bytiv=null;
            CreaChiaveIV(ch,ref bytkey,ref bytiv);
            cy.Key=bytkey;    // assegna la chiave
            cy.IV=bytiv;      // assegna l'iv
            return cy.CreateEncryptor();
        }

        private static System.Security.Cryptography.ICryptoTransform CreaDecr(string ch) {
            // Oggetto di decryption
            byte[] bytkey,bytiv;
            System.Security.Cryptography.Rijndael cy=System.Security.Cryptography.Rijndael.Create();
            bytkey=null;
            bytiv=null;
            CreaChiaveIV(ch,ref bytkey,ref bytiv);
            cy.Key=bytkey;    // assegna la chiave
            cy.IV=bytiv;      // assegna l'iv
            return cy.CreateDecryptor();
        }

        private static byte[] EncrByte(byte[] b,string ch) {
            // Crea l'oggetto di encryption
            System.Security.Cryptography.ICryptoTransform tr=CreaEncr(ch);
            // Encrypt dei dati
            byte[] btenc;
            System.Security.Cryptography.CryptoStream cst;
            System.IO.MemoryStream mst;
            int n=System.Math.Max(4096,2*b.Length);
            mst=new System.IO.MemoryStream(n);
            cst=new System.Security.Cryptography.CryptoStream(mst,tr,System.Security.Cryptography.CryptoStreamMode.Write);
            cst.Write(b,0,b.Length);
            cst.FlushFinalBlock();
            btenc=mst.ToArray();
            cst.Close();
            mst.Close();
            // Restituzione
            return btenc;
        }

        private static byte[] DecrByte(byte[] b,string ch) {
            // Crea l'oggetto di decryption
            System.Security.Cryptography.ICryptoTransform tr=CreaDecr(ch);
            // Decrypt dei dati
            byte[] btdec;
            System.Security.Cryptography.CryptoStream cst;
            System.IO.MemoryStream mst;
            int n=System.Math.Max(4096,2*b.Length);
            mst=new System.IO.MemoryStream(n);
            cst=new System.Security.Cryptography.CryptoStream(mst,tr,System.Security.Cryptography.CryptoStreamMode.Write);
            cst.Write(b,0,b.Length);
            cst.FlushFinalBlock();
            btdec=mst.ToArray();
            cst.Close();
            mst.Close();
            // Restituzione
            return btdec;
        }

        // Funzionalità
        public static string CodificaStringa(string s,string ch) {
            // Crea un array di byte con la stringa passata
            byte[] bt=System.Text.Encoding.UTF8.GetBytes(s);
            // Codifica la stringa
            byte[] btenc=EncrByte(bt,ch);
            // Trasforma in base64
            string s64=Convert.ToBase64String(btenc);
            // Restituisce
            return s64;
        }

        public static string DecodificaStringa(string s64,string ch) {
            // Crea un array di byte con la stringa in base64
            byte[] bt64=Convert.FromBase64String(s64);
            // Decodifica
            byte[] btdec=DecrByte(bt64,ch);
            // Trasforma in stringa
            string ds=System.Text.Encoding.UTF8.GetString(btdec);
            // Restituisce
            return ds;
        }

        public static void CodificaFile(string nfin,string nfout,string ch) {
            // Apre i due file
            System.IO.FileStream fin=new System.IO.FileStream(nfin,System.IO.FileMode.Open,System.IO.FileAccess.Read);
            System.IO.FileStream fout=new System.IO.FileStream(nfout,System.IO.FileMode.OpenOrCreate,System.IO.FileAccess.Write);
            fout.SetLength(0);
            // Oggetto di encryption
            System.Security.Cryptography.ICryptoTransform tr=CreaEncr(ch);
            System.Security.Cryptography.CryptoStream cst=new System.Security.Cryptography.CryptoStream(fout,tr,System.Security.Cryptography.CryptoStreamMode.Write);
            byte[] bt=new byte[4097];       // un blocco di lettura/scrittura
            for(long i=0; i<fin.Length; ) {
                int n=fin.Read(bt,0,4096);      // legge il precedente
                cst.Write(bt,0,n);               // scrive il precedente in codifica
                i+=n;
            }
            cst.FlushFinalBlock();
            cst.Close();
            fin.Close();
            fout.Close();
        }

        public static void DecodificaFile(string nfin,string nfout,string ch) {
            // Apre i due file
            System.IO.FileStream fin=new System.IO.FileStream(nfin,System.IO.FileMode.Open,System.IO.FileAccess.Read);
            System.IO.FileStream fout=new System.IO.FileStream(nfout,System.IO.FileMode.OpenOrCreate,System.IO.FileAccess.Write);
            fout.SetLength(0);
            // Oggetto di decryption
            System.Security.Cryptography.ICryptoTransform tr=CreaDecr(ch);
            System.Security.Cryptography.CryptoStream cst=new System.Security.Cryptography.CryptoStream(fin,tr,System.Security.Cryptography.CryptoStreamMode.Read);
            byte[] bt=new byte[4097];       // un blocco di lettura/scrittura
            for(long i=0; i<fin.Length; ) {
                int n=cst.Read(bt,0,4096);       // legge il precedente in codifica
                if(n<=0) break;
                fout.Write(bt,0,n);             // scrive il precedente come letto
                i+=n;
            }
            cst.Close();
            fin.Close();
            fout.Close();
        }
    }

}
