// SMTP stand-in: stands in for the mail server that the Translation Client sends a package back
// through, which can't be had here. A console program that listens on 127.0.0.1 and speaks enough
// SMTP for System.Net.Mail.SmtpClient (EHLO/HELO, AUTH PLAIN and LOGIN with any credentials,
// MAIL, RCPT, DATA, RSET, NOOP, QUIT; no STARTTLS). It writes each message it receives into a
// folder of its own below the mail folder: message.eml as received, and each attachment under its
// file name, decoded from the message's MIME parts.
//
//   mono SmtpStandIn.exe [-p port] [-d mail folder]
//
// Port 25 and the folder StandInMail when not given; it prints "listening on 127.0.0.1:<port>"
// when ready and "received <folder>" after each message.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading;

namespace SmtpStandIn
{
    internal static class Program
    {
        private static readonly object Lock = new object();
        private static string _Folder;

        private static int Main(string[] args)
        {
            int port = 25;
            _Folder = "StandInMail";
            for (int i = 0; i < args.Length; i += 2)
            {
                string value = i + 1 < args.Length ? args[i + 1] : null;
                if (value == null || (args[i] != "-p" && args[i] != "-d") || (args[i] == "-p" && !int.TryParse(value, out port)))
                {
                    Console.Error.WriteLine("usage: SmtpStandIn.exe [-p port] [-d mail folder]");
                    return 1;
                }
                if (args[i] == "-d")
                {
                    _Folder = value;
                }
            }
            Directory.CreateDirectory(_Folder);

            var listener = new TcpListener(IPAddress.Loopback, port);
            listener.Start();
            Console.WriteLine("SMTP stand-in listening on 127.0.0.1:" + port);
            while (true)
            {
                TcpClient client = listener.AcceptTcpClient();
                new Thread(() => Serve(client)) { IsBackground = true }.Start();
            }
        }

        /// <summary>
        /// One SMTP session: the commands of the client, answered until QUIT or the connection ends.
        /// </summary>
        private static void Serve(TcpClient client)
        {
            using (client)
            using (NetworkStream stream = client.GetStream())
            {
                var reader = new StreamReader(stream, Encoding.ASCII);
                var writer = new StreamWriter(stream, Encoding.ASCII) { NewLine = "\r\n", AutoFlush = true };
                writer.WriteLine("220 127.0.0.1 SMTP stand-in ready");
                string line;
                while ((line = reader.ReadLine()) != null)
                {
                    string verb = line.Split(' ')[0].ToUpperInvariant();
                    switch (verb)
                    {
                        case "EHLO":
                            writer.WriteLine("250-127.0.0.1");
                            writer.WriteLine("250 AUTH PLAIN LOGIN");
                            break;
                        case "AUTH":
                            // Any user and password are taken; LOGIN asks for both, PLAIN may
                            // bring them on the command line or on the next one.
                            string[] parts = line.Split(' ');
                            if (parts.Length > 1 && parts[1].ToUpperInvariant() == "LOGIN")
                            {
                                writer.WriteLine("334 VXNlcm5hbWU6");
                                reader.ReadLine();
                                writer.WriteLine("334 UGFzc3dvcmQ6");
                                reader.ReadLine();
                            }
                            else if (parts.Length == 2)
                            {
                                writer.WriteLine("334 ");
                                reader.ReadLine();
                            }
                            writer.WriteLine("235 Authentication successful");
                            break;
                        case "DATA":
                            writer.WriteLine("354 End data with <CR><LF>.<CR><LF>");
                            writer.WriteLine("250 Queued as " + Save(ReadData(reader)));
                            break;
                        case "QUIT":
                            writer.WriteLine("221 Bye");
                            return;
                        case "HELO":
                        case "MAIL":
                        case "RCPT":
                        case "RSET":
                        case "NOOP":
                            writer.WriteLine("250 OK");
                            break;
                        default:
                            writer.WriteLine("502 Command not implemented");
                            break;
                    }
                }
            }
        }

        /// <summary>
        /// The message lines up to the lone ".", with the leading dot of dot-stuffed lines removed.
        /// </summary>
        private static string ReadData(StreamReader reader)
        {
            var message = new StringBuilder();
            string line;
            while ((line = reader.ReadLine()) != null && line != ".")
            {
                message.Append(line.StartsWith("..") ? line.Substring(1) : line).Append("\r\n");
            }
            return message.ToString();
        }

        /// <summary>
        /// Writes the message and its attachments into the next numbered folder; returns its name.
        /// </summary>
        private static string Save(string message)
        {
            string folder;
            lock (Lock)
            {
                int number = Directory.GetDirectories(_Folder).Length + 1;
                folder = Path.Combine(_Folder, number.ToString("0000"));
                Directory.CreateDirectory(folder);
            }
            File.WriteAllText(Path.Combine(folder, "message.eml"), message, Encoding.ASCII);
            SaveAttachments(message, folder);
            Console.WriteLine("received " + folder);
            return Path.GetFileName(folder);
        }

        /// <summary>
        /// Writes each part of a MIME entity (nested multiparts included) that names a file.
        /// </summary>
        private static void SaveAttachments(string entity, string folder)
        {
            int split = entity.IndexOf("\r\n\r\n", StringComparison.Ordinal);
            string headers = split < 0 ? entity : entity.Substring(0, split);
            string body = split < 0 ? "" : entity.Substring(split + 4);
            // Folded header lines are joined first.
            headers = Regex.Replace(headers, "\r\n[ \t]+", " ");

            Match boundary = Regex.Match(headers, "^Content-Type:\\s*multipart/[^\r\n]*boundary=\"?([^\";\r\n]+)\"?", RegexOptions.IgnoreCase | RegexOptions.Multiline);
            if (boundary.Success)
            {
                string[] parts = body.Split(new[] { "--" + boundary.Groups[1].Value }, StringSplitOptions.None);
                for (int i = 1; i < parts.Length; i++)
                {
                    if (!parts[i].StartsWith("--", StringComparison.Ordinal))
                    {
                        SaveAttachments(parts[i].TrimStart('\r', '\n'), folder);
                    }
                }
                return;
            }

            Match name = Regex.Match(headers, "(?:file)?name=\"?([^\";\r\n]+)\"?", RegexOptions.IgnoreCase);
            if (!name.Success)
            {
                return;
            }
            Match encoding = Regex.Match(headers, "^Content-Transfer-Encoding:\\s*(\\S+)", RegexOptions.IgnoreCase | RegexOptions.Multiline);
            byte[] data = encoding.Success && encoding.Groups[1].Value.ToLowerInvariant() == "base64"
                ? Convert.FromBase64String(Regex.Replace(body, "\\s", ""))
                : Encoding.ASCII.GetBytes(body);
            File.WriteAllBytes(Path.Combine(folder, Path.GetFileName(name.Groups[1].Value)), data);
        }
    }
}
