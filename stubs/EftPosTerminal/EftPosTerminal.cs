// Plain stand-in for the EFT-POS card terminal that LannoLia pays through (Form1.22.vb,
// EFTPOSQpayMC). It is not the terminal's software: it listens on 127.0.0.1 at the given port,
// reads each length-prefixed <XML_01> request and answers a payment as a terminal that accepts
// the amount it was sent, with a short slip and a request to confirm the print.
// Usage: mono EftPosTerminal.exe PORT
using System;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Xml;

static class EftPosTerminal
{
    static void Main(string[] args)
    {
        var listener = new TcpListener(IPAddress.Loopback, int.Parse(args[0]));
        listener.Start();
        Console.WriteLine("EFT-POS terminal stand-in listening on 127.0.0.1:" + args[0]);
        while (true)
        {
            using (var client = listener.AcceptTcpClient())
            {
                var stream = client.GetStream();
                string request;
                while ((request = ReadMessage(stream)) != null)
                {
                    var doc = new XmlDocument();
                    doc.LoadXml(request);
                    string Get(string name) => doc.SelectSingleNode("//" + name)?.InnerText ?? "";
                    Console.WriteLine("request: " + request);
                    if (Get("ID_OPERAZIONE") != "PAGAMENTO")
                    {
                        Send(stream, "<XML_01><ID_VERSIONE>01.00.00</ID_VERSIONE><CASHID>" + Get("CASHID") +
                            "</CASHID><ID_OPERAZIONE>" + Get("ID_OPERAZIONE") + "</ID_OPERAZIONE><ESITO>TRUE</ESITO></XML_01>");
                        continue;
                    }
                    long amount = long.Parse(Get("IMPORTO"));
                    var now = DateTime.Now;
                    Send(stream, "<XML_01><ID_VERSIONE>01.00.00</ID_VERSIONE><CASHID>" + Get("CASHID") +
                        "</CASHID><ID_OPERAZIONE>PAGAMENTO</ID_OPERAZIONE><ESITO>TRUE</ESITO>" +
                        "<DESCRIZIONE_ESITO>TRANSAZIONE ESEGUITA</DESCRIZIONE_ESITO><CONFERMA_STAMPA>SI</CONFERMA_STAMPA>" +
                        "<DATI><NUMERO_OPERAZIONE>" + Get("NUMERO_OPERAZIONE") + "</NUMERO_OPERAZIONE><IMPORTO>" + amount +
                        "</IMPORTO><DATA>" + now.ToString("ddMMyyyy") + "</DATA><ORA>" + now.ToString("HHmm") +
                        "</ORA><BANCA_ACQ>STAND-IN</BANCA_ACQ>" +
                        "<RIGA_01 Bold=\"0\">PAGAMENTO CARTA</RIGA_01>" +
                        "<RIGA_02>IMPORTO EUR " + (amount / 100) + "," + (amount % 100).ToString("00") + "</RIGA_02>" +
                        "<RIGA_03>TRANSAZIONE ESEGUITA</RIGA_03></DATI></XML_01>");
                }
            }
        }
    }

    // Reads one message: four digits of length (counting themselves), the XML up to </XML_01>,
    // then whatever line end follows. Returns the XML alone, or null when the till hangs up.
    static string ReadMessage(NetworkStream stream)
    {
        var text = new StringBuilder();
        var buffer = new byte[1024];
        while (text.ToString().IndexOf("</XML_01>", StringComparison.Ordinal) < 0)
        {
            int n = stream.Read(buffer, 0, buffer.Length);
            if (n <= 0) return null;
            text.Append(Encoding.ASCII.GetString(buffer, 0, n));
        }
        string message = text.ToString().TrimEnd('\r', '\n');
        int start = message.IndexOf("<XML_01>", StringComparison.Ordinal);
        if (int.Parse(message.Substring(start - 4, 4)) != message.Length - start + 4)
            Console.WriteLine("length prefix does not match");
        return message.Substring(start);
    }

    static void Send(NetworkStream stream, string xml)
    {
        var bytes = Encoding.ASCII.GetBytes((xml.Length + 4).ToString("0000") + xml + "\r\n");
        stream.Write(bytes, 0, bytes.Length);
    }
}
