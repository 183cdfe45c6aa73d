// SQL Server stand-in (stands in for Microsoft SQL Server; see Program.cs): one client connection
// speaking TDS 7.4 as Mono's System.Data.SqlClient sends it: PRELOGIN (answered with encryption not
// supported), LOGIN7, SQL batches, RPC calls (sp_executesql and stored procedures by name, with
// output parameters and the return status), transaction manager requests and attention. Results
// go back as TDS tokens and errors as error tokens, so SqlClient raises SqlException.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net.Sockets;
using System.Text;

namespace SqlServerStandIn
{
    internal sealed class TdsConnection : IResultSink
    {
        private const ushort DoneMore = 0x01;
        private const ushort DoneError = 0x02;
        private const ushort DoneCount = 0x10;
        private const ushort DoneAttention = 0x20;
        private const byte TokenDone = 0xFD;
        private const byte TokenDoneProc = 0xFE;
        private const byte TokenDoneInProc = 0xFF;

        /// <summary>SQL_Latin1_General_CP1_CI_AS, the default collation, as TDS sends it.</summary>
        private static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 };
        private static readonly Encoding Ansi = Encoding.GetEncoding(1252);
        private static readonly DateTime Base1900 = new DateTime(1900, 1, 1);

        private readonly TcpClient _Client;
        private readonly NetworkStream _Stream;
        private readonly string _DataFolder;
        private readonly SqlSession _Session;
        private readonly MemoryStream _Buffer = new MemoryStream();
        private readonly BinaryWriter _Out;
        private string _LoginDatabase = "master";
        private int _PacketSize = 4096;
        private bool _InProc;
        private long _TransactionId;

        public TdsConnection(TcpClient client, string dataFolder)
        {
            _Client = client;
            _Stream = client.GetStream();
            _DataFolder = dataFolder;
            _Session = new SqlSession(dataFolder);
            _Out = new BinaryWriter(_Buffer);
        }

        /// <summary>
        /// Answers the client's requests until it closes the connection.
        /// </summary>
        public void Run()
        {
            try
            {
                byte type;
                byte status;
                byte[] message;
                while ((message = this.Read(out type, out status)) != null && this.Handle(type, status, message))
                {
                    this.Send();
                }
            }
            catch (IOException)
            {
                // The client went away.
            }
            finally
            {
                _Session.Dispose();
                _Client.Close();
            }
        }

        private bool Handle(byte type, byte status, byte[] message)
        {
            // Both reset bits, 0x08 and 0x10, lead to the same Reset call here. SQL Server treats
            // them differently: with 0x10 it keeps an open transaction across the reset.
            if ((status & 0x18) != 0)
            {
                // A pooled connection is handed out again (sp_reset_connection).
                _Session.Reset(_LoginDatabase);
            }
            switch (type)
            {
                case 0x12:
                    this.Prelogin();
                    return true;
                case 0x10:
                    return this.Login(message);
                case 0x01:
                    this.Batch(message);
                    return true;
                case 0x03:
                    this.Rpc(message);
                    return true;
                case 0x0E:
                    this.Transaction(message);
                    return true;
                case 0x06:
                    // Attention gets its DONE acknowledgement at once. Requests are handled one at
                    // a time before the next message is read, so nothing is still running here to
                    // cancel. SQL Server first stops the batch in progress and then acknowledges.
                    this.DoneToken(TokenDone, DoneAttention, 0, 0);
                    return true;
                default:
                    return false;
            }
        }

        #region Packets

        /// <summary>
        /// Reads one message (its packets up to the end-of-message one); null when the client closed.
        /// </summary>
        private byte[] Read(out byte type, out byte status)
        {
            var message = new MemoryStream();
            var header = new byte[8];
            type = 0;
            status = 0;
            do
            {
                if (!this.Fill(header))
                {
                    return null;
                }
                type = header[0];
                status |= header[1];
                var body = new byte[((header[2] << 8) | header[3]) - 8];
                if (!this.Fill(body))
                {
                    return null;
                }
                message.Write(body, 0, body.Length);
            }
            while ((header[1] & 0x01) == 0);
            return message.ToArray();
        }

        private bool Fill(byte[] buffer)
        {
            int read = 0;
            while (read < buffer.Length)
            {
                int n = _Stream.Read(buffer, read, buffer.Length - read);
                if (n <= 0)
                {
                    return false;
                }
                read += n;
            }
            return true;
        }

        /// <summary>
        /// Sends what was written as a tabular result message, in packets of the agreed size.
        /// </summary>
        private void Send()
        {
            byte[] data = _Buffer.ToArray();
            _Buffer.SetLength(0);
            int offset = 0;
            byte id = 1;
            do
            {
                int n = Math.Min(_PacketSize - 8, data.Length - offset);
                var packet = new byte[n + 8];
                packet[0] = 0x04;
                packet[1] = (byte)(offset + n >= data.Length ? 1 : 0);
                packet[2] = (byte)((n + 8) >> 8);
                packet[3] = (byte)(n + 8);
                // Bytes 4 and 5, the SPID, are left at zero. SQL Server puts the session's process
                // id there.
                packet[6] = id++;
                Buffer.BlockCopy(data, offset, packet, 8, n);
                _Stream.Write(packet, 0, packet.Length);
                offset += n;
            }
            while (offset < data.Length);
        }

        /// <summary>
        /// Returns where a request's data starts, after its ALL_HEADERS block.
        /// </summary>
        private static int Headers(byte[] message)
        {
            int total = message.Length >= 4 ? BitConverter.ToInt32(message, 0) : 0;
            return total >= 4 && total <= message.Length ? total : 0;
        }

        #endregion

        #region Login

        private void Prelogin()
        {
            // Options VERSION, ENCRYPTION (2: not supported), INSTOPT (0: instance matches) and
            // MARS (0: off), each as token, offset and length, then their data.
            const int start = 4 * 5 + 1;
            // The encryption option is 2, not supported, so the connection is never switched to
            // TLS and LOGIN7 arrives in clear. SQL Server answers with encryption off or on, and
            // even with off it encrypts the login packet.
            byte[][] options = { new byte[] { 11, 0, 0x08, 0x34, 0, 0 }, new byte[] { 2 }, new byte[] { 0 }, new byte[] { 0 } };
            byte[] tokens = { 0x00, 0x01, 0x02, 0x04 };
            int offset = start;
            for (int i = 0; i < options.Length; i++)
            {
                _Out.Write(tokens[i]);
                _Out.Write(new[] { (byte)(offset >> 8), (byte)offset, (byte)0, (byte)options[i].Length });
                offset += options[i].Length;
            }
            _Out.Write((byte)0xFF);
            foreach (byte[] option in options)
            {
                _Out.Write(option);
            }
        }

        /// <summary>
        /// Accepts any login; the login's database must exist, as on SQL Server.
        /// </summary>
        private bool Login(byte[] message)
        {
            // The user name and password in LOGIN7 are never read, so any credentials log in. SQL
            // Server checks them and fails a bad login with error 18456.
            _PacketSize = Math.Max(512, Math.Min(32767, BitConverter.ToInt32(message, 8)));
            string database = Encoding.Unicode.GetString(message, BitConverter.ToUInt16(message, 68), BitConverter.ToUInt16(message, 70) * 2);
            string found = SqlSession.FindDatabase(_DataFolder, database.Length > 0 ? database : "master");
            if (found == null)
            {
                this.Error(new SqlError("Cannot open database \"" + database + "\" requested by the login. The login failed.", 4060));
                this.DoneToken(TokenDone, DoneError, 0, 0);
                this.Send();
                return false;
            }

            _LoginDatabase = found;
            _Session.Reset(found);
            this.EnvChange(1, found, "master");
            this.EnvChange(7, Collation, new byte[0]);
            this.EnvChange(2, "us_english", "");
            this.Token(0xAD, w =>
            {
                w.Write((byte)1);
                w.Write(new byte[] { 0x74, 0, 0, 0x04 });
                // LOGINACK always gives this fixed server name and version. SQL Server reports its
                // own name and build.
                BVarChar(w, "SQL Server stand-in");
                w.Write(new byte[] { 11, 0, 0x08, 0x34 });
            });
            this.EnvChange(4, _PacketSize.ToString(), _PacketSize.ToString());
            this.DoneToken(TokenDone, 0, 0, 0);
            return true;
        }

        #endregion

        #region Requests

        private void Batch(byte[] message)
        {
            int start = Headers(message);
            _InProc = false;
            try
            {
                _Session.ExecuteBatch(Encoding.Unicode.GetString(message, start, message.Length - start), this);
                this.DoneToken(TokenDone, 0, 0, 0);
            }
            catch (Exception e)
            {
                this.Error(e);
                this.DoneToken(TokenDone, DoneError, 0, 0);
            }
        }

        /// <summary>
        /// One or more RPC calls: the procedure (by name, or id 10 for sp_executesql), option
        /// flags, then the parameters; each call ends with its return status, the values of its
        /// output parameters and DONEPROC.
        /// </summary>
        private void Rpc(byte[] message)
        {
            var reader = new BinaryReader(new MemoryStream(message));
            reader.BaseStream.Position = Headers(message);
            var names = new List<string>();
            var calls = new List<List<ProcArg>>();
            try
            {
                while (reader.BaseStream.Position < message.Length)
                {
                    ushort length = reader.ReadUInt16();
                    ushort id = length == 0xFFFF ? reader.ReadUInt16() : (ushort)0;
                    string name = length != 0xFFFF ? Encoding.Unicode.GetString(reader.ReadBytes(length * 2)) : id == 10 ? "sp_executesql" : "procedure_id_" + id;
                    int i = 0;
                    names.Add(TSql.ReadName(TSql.Tokenize(name), ref i));
                    reader.ReadUInt16();
                    var args = new List<ProcArg>();
                    while (reader.BaseStream.Position < message.Length && message[reader.BaseStream.Position] != 0x80 && message[reader.BaseStream.Position] != 0xFF)
                    {
                        string parameter = Encoding.Unicode.GetString(reader.ReadBytes(reader.ReadByte() * 2));
                        bool output = (reader.ReadByte() & 0x01) != 0;
                        SqlType type;
                        object value = ReadValue(reader, out type);
                        args.Add(new ProcArg { Name = parameter.Length > 0 ? parameter : null, Type = type, Value = value, Output = output });
                    }
                    reader.BaseStream.Position += reader.BaseStream.Position < message.Length ? 1 : 0;
                    calls.Add(args);
                }
            }
            catch (Exception e)
            {
                this.Error(e);
                this.DoneToken(TokenDoneProc, DoneError, 0, 0);
                return;
            }

            _InProc = true;
            for (int n = 0; n < calls.Count; n++)
            {
                ushort more = (ushort)(n + 1 < calls.Count ? DoneMore : 0);
                List<ProcArg> args = calls[n];
                var sent = args.ConvertAll(a => a.Name);
                try
                {
                    int status = _Session.Call(names[n], args, this);
                    _Out.Write((byte)0x79);
                    _Out.Write(status);
                    for (int i = 0; i < args.Count; i++)
                    {
                        if (args[i].Output)
                        {
                            this.ReturnValue(i, sent[i], args[i]);
                        }
                    }
                    this.DoneToken(TokenDoneProc, more, 0, 0);
                }
                catch (Exception e)
                {
                    this.Error(e);
                    this.DoneToken(TokenDoneProc, (ushort)(more | DoneError), 0, 0);
                }
            }
        }

        /// <summary>
        /// Transaction manager requests of SqlTransaction: begin (5), commit (7), rollback (8).
        /// </summary>
        private void Transaction(byte[] message)
        {
            ushort request = BitConverter.ToUInt16(message, Headers(message));
            try
            {
                switch (request)
                {
                    // The isolation level and transaction name that follow the request type are
                    // not read here. SQL Server applies the isolation level sent with a begin
                    // request.
                    case 5:
                        _Session.BeginTransaction();
                        this.EnvChange(8, BitConverter.GetBytes(++_TransactionId), new byte[0]);
                        break;
                    case 7:
                    case 8:
                        if (request == 7)
                        {
                            _Session.CommitTransaction();
                        }
                        else
                        {
                            _Session.RollbackTransaction();
                        }
                        this.EnvChange((byte)(request == 7 ? 9 : 10), new byte[0], BitConverter.GetBytes(_TransactionId));
                        break;
                    default:
                        // Save-point requests and the distributed-transaction requests end here
                        // with an error, while SQL Server accepts them.
                        throw new SqlError("The SQL Server stand-in does not take transaction manager request " + request + ".");
                }
                this.DoneToken(TokenDone, 0, 0, 0);
            }
            catch (Exception e)
            {
                this.Error(e);
                this.DoneToken(TokenDone, DoneError, 0, 0);
            }
        }

        #endregion

        #region Result sink

        public void Rows(List<Column> columns, List<object[]> rows)
        {
            _Out.Write((byte)0x81);
            _Out.Write((ushort)columns.Count);
            foreach (Column column in columns)
            {
                // Every column is sent with user type 0 and flags 0x0001, nullable and nothing
                // else. SQL Server sets these per column, marking identity, updatable and
                // non-nullable columns.
                _Out.Write(0u);
                _Out.Write((ushort)0x0001);
                this.TypeInfo(column.Type);
                BVarChar(_Out, column.Name);
            }
            foreach (object[] row in rows)
            {
                _Out.Write((byte)0xD1);
                for (int i = 0; i < columns.Count; i++)
                {
                    this.Value(columns[i].Type, row[i]);
                }
            }
        }

        public void Done(byte command, long count, bool counted)
        {
            this.DoneToken(_InProc ? TokenDoneInProc : TokenDone, (ushort)(DoneMore | (counted ? DoneCount : 0)), command, counted ? count : 0);
        }

        public void DatabaseChanged(string oldName, string newName)
        {
            this.EnvChange(1, newName, oldName);
        }

        #endregion

        #region Tokens

        private void DoneToken(byte token, ushort status, ushort command, long count)
        {
            _Out.Write(token);
            _Out.Write(status);
            _Out.Write(command);
            _Out.Write(count);
        }

        /// <summary>
        /// Writes a token whose body is prefixed by its length.
        /// </summary>
        private void Token(byte token, Action<BinaryWriter> body)
        {
            var stream = new MemoryStream();
            var writer = new BinaryWriter(stream);
            body(writer);
            writer.Flush();
            _Out.Write(token);
            _Out.Write((ushort)stream.Length);
            _Out.Write(stream.ToArray());
        }

        private void EnvChange(byte type, string newValue, string oldValue)
        {
            this.Token(0xE3, w =>
            {
                w.Write(type);
                BVarChar(w, newValue);
                BVarChar(w, oldValue);
            });
        }

        private void EnvChange(byte type, byte[] newValue, byte[] oldValue)
        {
            this.Token(0xE3, w =>
            {
                w.Write(type);
                w.Write((byte)newValue.Length);
                w.Write(newValue);
                w.Write((byte)oldValue.Length);
                w.Write(oldValue);
            });
        }

        private void Error(Exception e)
        {
            var error = e as SqlError;
            if (error == null)
            {
                Console.Error.WriteLine(e);
            }
            this.Token(0xAA, w =>
            {
                w.Write(error != null ? error.Number : 50000);
                w.Write((byte)1);
                w.Write((byte)16);
                w.Write((ushort)e.Message.Length);
                w.Write(Encoding.Unicode.GetBytes(e.Message));
                BVarChar(w, "127.0.0.1");
                BVarChar(w, "");
                w.Write(1);
            });
        }

        private void ReturnValue(int ordinal, string name, ProcArg arg)
        {
            SqlType type = arg.Type ?? SqlType.Infer(new List<object[]> { new[] { arg.Value } }, 0);
            _Out.Write((byte)0xAC);
            _Out.Write((ushort)ordinal);
            BVarChar(_Out, name ?? "");
            _Out.Write((byte)0x01);
            _Out.Write(0u);
            _Out.Write((ushort)0x0001);
            this.TypeInfo(type);
            this.Value(type, type.Coerce(arg.Value));
        }

        private static void BVarChar(BinaryWriter w, string text)
        {
            w.Write((byte)text.Length);
            w.Write(Encoding.Unicode.GetBytes(text));
        }

        #endregion

        #region Types and values

        private void TypeInfo(SqlType type)
        {
            switch (type.Kind)
            {
                case TypeKind.Int:
                    _Out.Write(new byte[] { 0x26, (byte)type.Size });
                    break;
                case TypeKind.Bit:
                    _Out.Write(new byte[] { 0x68, 1 });
                    break;
                case TypeKind.Decimal:
                    // Decimals always go out with the largest length, 17, whatever the precision.
                    // SQL Server uses 5, 9, 13 or 17 bytes depending on the precision.
                    _Out.Write(new byte[] { 0x6A, 17, type.Precision, type.Scale });
                    break;
                case TypeKind.Money:
                    _Out.Write(new byte[] { 0x6E, (byte)type.Size });
                    break;
                case TypeKind.Float:
                    _Out.Write(new byte[] { 0x6D, (byte)type.Size });
                    break;
                case TypeKind.DateTime:
                    _Out.Write(new byte[] { 0x6F, 8 });
                    break;
                case TypeKind.Guid:
                    _Out.Write(new byte[] { 0x24, 16 });
                    break;
                case TypeKind.String:
                    // Every string column is sent as nvarchar with this one collation, so a
                    // varchar column reaches the client as nvarchar. SQL Server sends varchar
                    // (0xA7) with the column's own collation.
                    _Out.Write((byte)0xE7);
                    _Out.Write((ushort)(type.Size < 0 ? 0xFFFF : type.Size * 2));
                    _Out.Write(Collation);
                    break;
                default:
                    _Out.Write((byte)0xA5);
                    _Out.Write((ushort)(type.Size < 0 ? 0xFFFF : type.Size));
                    break;
            }
        }

        private void Value(SqlType type, object value)
        {
            if (value == null)
            {
                if (type.Kind == TypeKind.String || type.Kind == TypeKind.Binary)
                {
                    if (type.Size < 0)
                    {
                        _Out.Write(ulong.MaxValue);
                    }
                    else
                    {
                        _Out.Write((ushort)0xFFFF);
                    }
                }
                else
                {
                    _Out.Write((byte)0);
                }
                return;
            }

            switch (type.Kind)
            {
                case TypeKind.Int:
                    long n = Convert.ToInt64(value);
                    _Out.Write((byte)type.Size);
                    _Out.Write(BitConverter.GetBytes(n), 0, type.Size);
                    break;
                case TypeKind.Bit:
                    _Out.Write(new byte[] { 1, (byte)((bool)value ? 1 : 0) });
                    break;
                case TypeKind.Decimal:
                    decimal d = (decimal)value;
                    decimal scale = 1;
                    for (int i = 0; i < type.Scale; i++)
                    {
                        scale *= 10;
                    }
                    int[] bits = decimal.GetBits(decimal.Truncate(Math.Abs(d) * scale));
                    _Out.Write((byte)17);
                    _Out.Write((byte)(d >= 0 ? 1 : 0));
                    _Out.Write(bits[0]);
                    _Out.Write(bits[1]);
                    _Out.Write(bits[2]);
                    _Out.Write(0);
                    break;
                case TypeKind.Money:
                    long money = (long)decimal.Round((decimal)value * 10000m);
                    _Out.Write((byte)type.Size);
                    if (type.Size == 8)
                    {
                        _Out.Write((int)(money >> 32));
                    }
                    _Out.Write((uint)money);
                    break;
                case TypeKind.Float:
                    _Out.Write((byte)type.Size);
                    if (type.Size == 4)
                    {
                        _Out.Write(Convert.ToSingle(value));
                    }
                    else
                    {
                        _Out.Write(Convert.ToDouble(value));
                    }
                    break;
                case TypeKind.DateTime:
                    var date = (DateTime)value;
                    int days = (date.Date - Base1900).Days;
                    long ticks = (long)Math.Round(date.TimeOfDay.TotalMilliseconds * 0.3);
                    if (ticks >= 25920000)
                    {
                        days++;
                        ticks = 0;
                    }
                    _Out.Write((byte)8);
                    _Out.Write(days);
                    _Out.Write((uint)ticks);
                    break;
                case TypeKind.Guid:
                    _Out.Write((byte)16);
                    _Out.Write(((Guid)value).ToByteArray());
                    break;
                default:
                    byte[] bytes = type.Kind == TypeKind.String ? Encoding.Unicode.GetBytes((string)value) : (byte[])value;
                    if (type.Size < 0)
                    {
                        _Out.Write((ulong)bytes.Length);
                        if (bytes.Length > 0)
                        {
                            _Out.Write(bytes.Length);
                            _Out.Write(bytes);
                        }
                        _Out.Write(0);
                    }
                    else
                    {
                        _Out.Write((ushort)bytes.Length);
                        _Out.Write(bytes);
                    }
                    break;
            }
        }

        /// <summary>
        /// Reads one RPC parameter value with its TYPE_INFO; type is set to the matching SqlType.
        /// </summary>
        private static object ReadValue(BinaryReader r, out SqlType type)
        {
            byte token = r.ReadByte();
            switch (token)
            {
                case 0x1F:
                    type = null;
                    return null;
                case 0x30:
                case 0x34:
                case 0x38:
                case 0x7F:
                    type = new SqlType(TypeKind.Int, token == 0x30 ? 1 : token == 0x34 ? 2 : token == 0x38 ? 4 : 8);
                    return ReadInt(r, type.Size);
                case 0x32:
                    type = new SqlType(TypeKind.Bit, 1);
                    return r.ReadByte() != 0;
                case 0x3B:
                case 0x3E:
                    type = new SqlType(TypeKind.Float, token == 0x3B ? 4 : 8);
                    return token == 0x3B ? r.ReadSingle() : r.ReadDouble();
                case 0x3C:
                case 0x7A:
                    type = new SqlType(TypeKind.Money, token == 0x3C ? 8 : 4);
                    return ReadMoney(r, type.Size);
                case 0x3D:
                case 0x3A:
                    type = new SqlType(TypeKind.DateTime, 8);
                    return ReadDateTime(r, token == 0x3D ? 8 : 4);
                case 0x26:
                case 0x68:
                case 0x6D:
                case 0x6E:
                case 0x6F:
                case 0x24:
                    byte size = r.ReadByte();
                    TypeKind kind = token == 0x26 ? TypeKind.Int : token == 0x68 ? TypeKind.Bit : token == 0x6D ? TypeKind.Float : token == 0x6E ? TypeKind.Money : token == 0x6F ? TypeKind.DateTime : TypeKind.Guid;
                    type = new SqlType(kind, kind == TypeKind.DateTime ? 8 : size);
                    byte length = r.ReadByte();
                    if (length == 0)
                    {
                        return null;
                    }
                    switch (kind)
                    {
                        case TypeKind.Int:
                            return ReadInt(r, length);
                        case TypeKind.Bit:
                            return r.ReadByte() != 0;
                        case TypeKind.Float:
                            return length == 4 ? (object)r.ReadSingle() : r.ReadDouble();
                        case TypeKind.Money:
                            return ReadMoney(r, length);
                        case TypeKind.DateTime:
                            return ReadDateTime(r, length);
                        default:
                            return new Guid(r.ReadBytes(16));
                    }
                case 0x6A:
                case 0x6C:
                case 0x37:
                case 0x3F:
                    r.ReadByte();
                    byte precision = r.ReadByte();
                    byte scale = r.ReadByte();
                    type = new SqlType(TypeKind.Decimal, 17, precision, scale);
                    length = r.ReadByte();
                    if (length == 0)
                    {
                        return null;
                    }
                    bool negative = r.ReadByte() == 0;
                    var digits = new byte[16];
                    Buffer.BlockCopy(r.ReadBytes(length - 1), 0, digits, 0, length - 1);
                    return new decimal(BitConverter.ToInt32(digits, 0), BitConverter.ToInt32(digits, 4), BitConverter.ToInt32(digits, 8), negative, scale);
                case 0x28:
                case 0x2A:
                    byte fraction = token == 0x2A ? r.ReadByte() : (byte)7;
                    type = new SqlType(TypeKind.DateTime, 8);
                    length = r.ReadByte();
                    if (length == 0)
                    {
                        return null;
                    }
                    long units = ReadUnsigned(r, length - 3);
                    for (int i = fraction; i < 7; i++)
                    {
                        units *= 10;
                    }
                    return new DateTime(ReadUnsigned(r, 3) * TimeSpan.TicksPerDay + units);
                case 0xE7:
                case 0xEF:
                case 0xA7:
                case 0xAF:
                case 0xA5:
                case 0xAD:
                    ushort max = r.ReadUInt16();
                    bool binary = token == 0xA5 || token == 0xAD;
                    bool unicode = token == 0xE7 || token == 0xEF;
                    if (!binary)
                    {
                        r.ReadBytes(5);
                    }
                    type = new SqlType(binary ? TypeKind.Binary : TypeKind.String, max == 0xFFFF ? -1 : unicode ? max / 2 : max);
                    byte[] data = max == 0xFFFF ? ReadPlp(r) : ReadShortBytes(r);
                    return data == null || binary ? data : (object)(unicode ? Encoding.Unicode : Ansi).GetString(data);
                case 0x63:
                case 0x23:
                case 0x22:
                    r.ReadInt32();
                    if (token != 0x22)
                    {
                        r.ReadBytes(5);
                    }
                    type = new SqlType(token == 0x22 ? TypeKind.Binary : TypeKind.String, -1);
                    int count = r.ReadInt32();
                    data = count < 0 ? null : r.ReadBytes(count);
                    return data == null || token == 0x22 ? data : (object)(token == 0x63 ? Encoding.Unicode : Ansi).GetString(data);
                case 0xF1:
                    if (r.ReadByte() != 0)
                    {
                        r.ReadBytes(r.ReadByte() * 2);
                        r.ReadBytes(r.ReadByte() * 2);
                        r.ReadBytes(r.ReadUInt16() * 2);
                    }
                    type = new SqlType(TypeKind.String, -1);
                    data = ReadPlp(r);
                    return data == null ? null : Encoding.Unicode.GetString(data);
                default:
                    throw new SqlError("The SQL Server stand-in does not take parameters of TDS type 0x" + token.ToString("X2") + ".");
            }
        }

        private static long ReadInt(BinaryReader r, int length)
        {
            switch (length)
            {
                case 1:
                    return r.ReadByte();
                case 2:
                    return r.ReadInt16();
                case 4:
                    return r.ReadInt32();
                default:
                    return r.ReadInt64();
            }
        }

        /// <summary>
        /// Reads an unsigned little-endian number of 3 to 5 bytes (the date and time parts).
        /// </summary>
        private static long ReadUnsigned(BinaryReader r, int length)
        {
            byte[] bytes = r.ReadBytes(length);
            long value = 0;
            for (int i = length - 1; i >= 0; i--)
            {
                value = (value << 8) | bytes[i];
            }
            return value;
        }

        private static decimal ReadMoney(BinaryReader r, int length)
        {
            long value = length == 4 ? r.ReadInt32() : ((long)r.ReadInt32() << 32) | r.ReadUInt32();
            return value / 10000m;
        }

        private static DateTime ReadDateTime(BinaryReader r, int length)
        {
            if (length == 4)
            {
                return Base1900.AddDays(r.ReadUInt16()).AddMinutes(r.ReadUInt16());
            }
            return Base1900.AddDays(r.ReadInt32()).AddTicks((long)Math.Round(r.ReadUInt32() * 100000.0 / 3.0));
        }

        private static byte[] ReadShortBytes(BinaryReader r)
        {
            ushort length = r.ReadUInt16();
            return length == 0xFFFF ? null : r.ReadBytes(length);
        }

        private static byte[] ReadPlp(BinaryReader r)
        {
            if (r.ReadUInt64() == ulong.MaxValue)
            {
                return null;
            }
            var data = new MemoryStream();
            for (int chunk = r.ReadInt32(); chunk > 0; chunk = r.ReadInt32())
            {
                data.Write(r.ReadBytes(chunk), 0, chunk);
            }
            return data.ToArray();
        }

        #endregion
    }
}
