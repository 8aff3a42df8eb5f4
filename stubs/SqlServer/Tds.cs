// Stands in for SQL Server: the TDS 7.4 side of one client connection (prelogin, login, SQL batches,
// RPC sp_executesql, transaction-manager requests) and the tokens of its replies.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace SqlServerStandIn {
	class SqlError : Exception {
		public int Number;
		public SqlError(int number, string message) : base(message) { Number = number; }
	}

	class Session {
		TcpClient client;
		Stream stream;
		int packetSize = 4096;
		byte packetId;
		Engine engine;
		string loginDb;
		public Thread Thread;
		static int nextSpid = 51;
		int spid = Interlocked.Increment(ref nextSpid);

		public Session(TcpClient client) { this.client = client; }
		public void Close() {
			try { client.Close(); } catch(Exception) { }
		}
		public void Run() {
			try {
				stream = client.GetStream();
				while(true) {
					byte type, status;
					byte[] msg = ReadMessage(out type, out status);
					if(msg == null) break;
					if((status & 0x08) != 0 && engine != null)
						engine.Reset(loginDb);
					try {
						switch(type) {
							// Every prelogin gets the same fixed reply whatever options the client
							// sent, whereas SQL Server builds its answer from the client's
							// prelogin options.
							case 0x12: Send(new byte[] { 0x01, 0x00, 0x06, 0x00, 0x01, 0xff, 0x02 }, 0x04); break;
							case 0x10: if(!Login(msg)) return; break;
							case 0x01: Batch(msg); break;
							case 0x03: Rpc(msg); break;
							case 0x0E: Transaction(msg); break;
							case 0x06: {
								TokenWriter w = new TokenWriter();
								w.Done(0xFD, 0x20, 0, 0);
								Send(w.ToArray(), 0x04);
								break;
							}
						}
					} catch(SqlError e) {
						TokenWriter w = new TokenWriter();
						w.Error(e.Number, e.Message);
						w.Done(0xFD, 0x02, 0, 0);
						Send(w.ToArray(), 0x04);
					}
				}
			} catch(IOException) {
			} catch(SocketException) {
			} catch(ObjectDisposedException) {
			} catch(Exception e) {
				Console.Error.WriteLine(e);
			} finally {
				if(engine != null) engine.Dispose();
				Close();
			}
		}

		byte[] ReadMessage(out byte type, out byte status) {
			MemoryStream payload = new MemoryStream();
			byte[] header = new byte[8];
			type = status = 0;
			do {
				if(!ReadFull(header, 8)) return null;
				type = header[0];
				status = (byte)(status | header[1]);
				int length = (header[2] << 8) | header[3];
				byte[] body = new byte[length - 8];
				if(!ReadFull(body, body.Length)) return null;
				payload.Write(body, 0, body.Length);
			} while((header[1] & 0x01) == 0);
			return payload.ToArray();
		}
		bool ReadFull(byte[] buffer, int count) {
			int done = 0;
			while(done < count) {
				int n = stream.Read(buffer, done, count - done);
				if(n <= 0) return false;
				done += n;
			}
			return true;
		}
		void Send(byte[] data, byte type) {
			int chunk = packetSize - 8, offset = 0;
			do {
				int n = Math.Min(chunk, data.Length - offset);
				bool last = offset + n >= data.Length;
				byte[] packet = new byte[n + 8];
				packet[0] = type;
				packet[1] = (byte)(last ? 1 : 0);
				packet[2] = (byte)((n + 8) >> 8);
				packet[3] = (byte)(n + 8);
				packet[4] = (byte)(spid >> 8);
				packet[5] = (byte)spid;
				packet[6] = ++packetId;
				Buffer.BlockCopy(data, offset, packet, 8, n);
				stream.Write(packet, 0, packet.Length);
				offset += n;
			} while(offset < data.Length);
			stream.Flush();
		}

		bool Login(byte[] m) {
			// Only the database name and the requested packet size are read from the login, so any
			// user name and password are accepted, unlike SQL Server, which authenticates the
			// login.
			string database = LoginField(m, 8);
			if(database.Length == 0) database = "master";
			int requested = BitConverter.ToInt32(m, 8);
			TokenWriter w = new TokenWriter();
			try {
				engine = new Engine(database);
			} catch(SqlError e) {
				w.Error(e.Number, e.Message);
				w.Done(0xFD, 0x02, 0, 0);
				Send(w.ToArray(), 0x04);
				return false;
			}
			loginDb = engine.Name;
			w.EnvChange(1, engine.Name, "master");
			w.Byte(0xE3); w.UShort(8); w.Byte(7); w.Byte(5); w.Bytes(TokenWriter.Collation); w.Byte(0);
			string size = (requested >= 512 && requested <= 32767 ? requested : 4096).ToString();
			w.EnvChange(4, size, packetSize.ToString());
			byte[] name = Encoding.Unicode.GetBytes(Engine.ProductName);
			w.Byte(0xAD); w.UShort(1 + 4 + 1 + name.Length + 4);
			w.Byte(1); w.Bytes(new byte[] { 0x74, 0x00, 0x00, 0x04 });
			w.Byte((byte)Engine.ProductName.Length); w.Bytes(name);
			w.Bytes(new byte[] { Engine.Major, Engine.Minor, Engine.Build >> 8, Engine.Build & 0xff });
			w.Done(0xFD, 0, 0, 0);
			Send(w.ToArray(), 0x04);
			packetSize = int.Parse(size);
			return true;
		}
		static string LoginField(byte[] m, int index) {
			int offset = BitConverter.ToUInt16(m, 36 + 4 * index), length = BitConverter.ToUInt16(m, 38 + 4 * index);
			return Encoding.Unicode.GetString(m, offset, length * 2);
		}

		void Batch(byte[] m) {
			int start = BitConverter.ToInt32(m, 0);
			string sql = Encoding.Unicode.GetString(m, start, m.Length - start);
			TokenWriter w = new TokenWriter();
			engine.Execute(sql, null, w, false);
			Send(w.ToArray(), 0x04);
		}

		void Rpc(byte[] m) {
			int p = BitConverter.ToInt32(m, 0);
			int nameLength = BitConverter.ToUInt16(m, p);
			p += 2;
			string proc = "sp_executesql";
			if(nameLength == 0xFFFF) {
				int id = BitConverter.ToUInt16(m, p);
				p += 2;
				if(id != 10) proc = "#" + id;
			} else {
				proc = Encoding.Unicode.GetString(m, p, nameLength * 2);
				p += nameLength * 2;
			}
			p += 2;
			List<object> values = new List<object>();
			Dictionary<string, object> parameters = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
			while(p < m.Length) {
				int length = m[p++];
				string name = Encoding.Unicode.GetString(m, p, length * 2);
				p += length * 2 + 1;
				object value = ReadValue(m, ref p);
				values.Add(value);
				if(name.Length > 0) parameters[name] = value;
			}
			TokenWriter w = new TokenWriter();
			// Only sp_executesql, named or given as procedure id 10, runs here, and any other
			// procedure gets error 2812, whereas SQL Server executes every stored procedure that
			// exists.
			if(!proc.EndsWith("sp_executesql", StringComparison.OrdinalIgnoreCase) || values.Count == 0) {
				w.Error(2812, "Could not find stored procedure '" + proc + "'.");
				w.Done(0xFE, 0x02, 0, 0);
			} else {
				engine.Execute((string)values[0], parameters, w, true);
			}
			Send(w.ToArray(), 0x04);
		}

		// Reads one TYPE_INFO and value of an RPC parameter and returns it as a .NET value (null for NULL).
		static object ReadValue(byte[] m, ref int p) {
			byte type = m[p++];
			switch(type) {
				case 0x26: case 0x68: case 0x6D: case 0x6E: case 0x6F: case 0x24: {
					p++;
					int length = m[p++];
					int at = p;
					p += length;
					if(length == 0) return null;
					switch(type) {
						case 0x26: return length == 1 ? m[at] : length == 2 ? BitConverter.ToInt16(m, at) : length == 4 ? BitConverter.ToInt32(m, at) : (object)BitConverter.ToInt64(m, at);
						case 0x68: return m[at] != 0;
						case 0x6D: return length == 4 ? BitConverter.ToSingle(m, at) : BitConverter.ToDouble(m, at);
						case 0x6E: return (length == 4 ? BitConverter.ToInt32(m, at) : ((long)BitConverter.ToInt32(m, at) << 32) | BitConverter.ToUInt32(m, at + 4)) / 10000m;
						case 0x6F: return length == 4 ? new DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(m, at)).AddMinutes(BitConverter.ToUInt16(m, at + 2))
							: TokenWriter.FromSqlDateTime(BitConverter.ToInt32(m, at), BitConverter.ToUInt32(m, at + 4));
						default: return new Guid(new ReadOnlySpan<byte>(m, at, 16));
					}
				}
				case 0x6A: case 0x6C: {
					p += 2;
					int scale = m[p++], length = m[p++];
					int at = p;
					p += length;
					if(length == 0) return null;
					int[] parts = new int[4];
					for(int i = 0; i < 3 && 1 + 4 * i < length; i++)
						parts[i] = BitConverter.ToInt32(m, at + 1 + 4 * i);
					return new decimal(parts[0], parts[1], parts[2], m[at] == 0, (byte)scale);
				}
				case 0xE7: case 0xA7: case 0xEF: case 0xAF: case 0xA5: case 0xAD: {
					int maxLength = BitConverter.ToUInt16(m, p);
					p += 2;
					if(type != 0xA5 && type != 0xAD) p += 5;
					byte[] data;
					if(maxLength == 0xFFFF)
						data = ReadPlp(m, ref p);
					else {
						int length = BitConverter.ToUInt16(m, p);
						p += 2;
						data = length == 0xFFFF ? null : m.AsSpan(p, length).ToArray();
						if(data != null) p += length;
					}
					return data == null || type == 0xA5 || type == 0xAD ? data : type == 0xE7 || type == 0xEF ? Encoding.Unicode.GetString(data) : (object)Encoding.Latin1.GetString(data);
				}
				case 0x63: case 0x23: case 0x22: {
					p += 4;
					if(type != 0x22) p += 5;
					int length = BitConverter.ToInt32(m, p);
					p += 4;
					if(length < 0) return null;
					byte[] data = m.AsSpan(p, length).ToArray();
					p += length;
					return type == 0x22 ? data : type == 0x63 ? Encoding.Unicode.GetString(data) : (object)Encoding.Latin1.GetString(data);
				}
				case 0x28: case 0x29: case 0x2A: case 0x2B: {
					int scale = type == 0x28 ? 0 : m[p++];
					int length = m[p++];
					int at = p;
					p += length;
					if(length == 0) return null;
					int timeLength = type == 0x28 ? 0 : type == 0x2B ? length - 5 : type == 0x2A ? length - 3 : length;
					long time = 0;
					for(int i = timeLength - 1; i >= 0; i--)
						time = (time << 8) | m[at + i];
					for(int i = scale; i < 7; i++)
						time *= 10;
					if(type == 0x29) return new TimeSpan(time);
					int days = m[at + timeLength] | (m[at + timeLength + 1] << 8) | (m[at + timeLength + 2] << 16);
					DateTime value = new DateTime(days * TimeSpan.TicksPerDay + time);
					return type == 0x2B ? value.AddMinutes(BitConverter.ToInt16(m, at + length - 2)) : value;
				}
				default:
					throw new SqlError(8009, "The parameter type 0x" + type.ToString("x2") + " is not supported.");
			}
		}
		static byte[] ReadPlp(byte[] m, ref int p) {
			ulong total = BitConverter.ToUInt64(m, p);
			p += 8;
			if(total == ulong.MaxValue) return null;
			MemoryStream data = new MemoryStream();
			while(true) {
				int length = BitConverter.ToInt32(m, p);
				p += 4;
				if(length == 0) return data.ToArray();
				data.Write(m, p, length);
				p += length;
			}
		}

		void Transaction(byte[] m) {
			int p = BitConverter.ToInt32(m, 0);
			int request = BitConverter.ToUInt16(m, p);
			TokenWriter w = new TokenWriter();
			try {
				// Only begin, commit and rollback requests act here, and begin ignores the
				// requested isolation level and name; other transaction-manager requests, such as
				// savepoints, get a plain DONE, unlike SQL Server, which carries them out.
				if(request == 5) {
					long id = engine.Begin();
					w.Byte(0xE3); w.UShort(11); w.Byte(8); w.Byte(8); w.Long(id); w.Byte(0);
				} else if(request == 7 || request == 8) {
					long id = engine.TransactionId;
					if(request == 7) engine.Commit(); else engine.Rollback();
					w.Byte(0xE3); w.UShort(11); w.Byte((byte)(request == 7 ? 9 : 10)); w.Byte(0); w.Byte(8); w.Long(id);
				}
				w.Done(0xFD, 0, 0, 0);
			} catch(SqlError e) {
				w.Error(e.Number, e.Message);
				w.Done(0xFD, 0x02, 0, 0);
			}
			Send(w.ToArray(), 0x04);
		}
	}

	// A result column's TDS type: token type, length, precision and scale.
	class Col {
		public string Name;
		public byte Type;
		public int Length;
		public byte Precision, Scale;
		public Col(byte type, int length) { Type = type; Length = length; }
		public bool IsMax { get { return Length == 0xFFFF; } }
	}

	class TokenWriter {
		public static readonly byte[] Collation = { 0x09, 0x04, 0xd0, 0x00, 0x34 };
		MemoryStream ms = new MemoryStream();
		BinaryWriter bw;
		public TokenWriter() { bw = new BinaryWriter(ms); }
		public byte[] ToArray() { bw.Flush(); return ms.ToArray(); }
		public void Byte(int v) { bw.Write((byte)v); }
		public void UShort(int v) { bw.Write((ushort)v); }
		public void Int(int v) { bw.Write(v); }
		public void Long(long v) { bw.Write(v); }
		public void Bytes(byte[] v) { bw.Write(v); }
		public void BVarChar(string s) { Byte(s.Length); Bytes(Encoding.Unicode.GetBytes(s)); }
		public void UsVarChar(string s) { UShort(s.Length); Bytes(Encoding.Unicode.GetBytes(s)); }

		public void EnvChange(int type, string newValue, string oldValue) {
			Byte(0xE3); UShort(3 + 2 * (newValue.Length + oldValue.Length)); Byte(type); BVarChar(newValue); BVarChar(oldValue);
		}
		public void Done(int token, int status, int command, long count) {
			Byte(token); UShort(status); UShort(command); Long(count);
		}
		public void Error(int number, string message) {
			string server = "127.0.0.1";
			Byte(0xAA);
			UShort(4 + 1 + 1 + 2 + 2 * message.Length + 1 + 2 * server.Length + 1 + 4);
			Int(number); Byte(1); Byte(16); UsVarChar(message); BVarChar(server); Byte(0); Int(1);
		}
		public void ReturnStatus(int value) { Byte(0x79); Int(value); }

		public void ColMetadata(Col[] cols) {
			Byte(0x81); UShort(cols.Length);
			foreach(Col c in cols) {
				// Every column is sent with user type 0 and only the nullable flag set, whereas
				// SQL Server reports each column's real nullability, identity and updatability
				// flags.
				Int(0); UShort(0x0001); Byte(c.Type);
				switch(c.Type) {
					case 0x6A: case 0x6C: Byte(17); Byte(c.Precision); Byte(c.Scale); break;
					case 0xE7: UShort(c.Length); Bytes(Collation); break;
					case 0xA5: UShort(c.Length); break;
					default: Byte(c.Length); break;
				}
				BVarChar(c.Name ?? "");
			}
		}
		public void Row(Col[] cols, object[] values) {
			Byte(0xD1);
			for(int i = 0; i < cols.Length; i++)
				Value(cols[i], values[i]);
		}
		// Writes one stored SQLite value (long, double, string, byte[] or null) in the column's TDS type.
		void Value(Col c, object v) {
			if(v == null) {
				if(c.IsMax) Long(-1);
				else if(c.Type == 0xE7 || c.Type == 0xA5) UShort(0xFFFF);
				else Byte(0);
				return;
			}
			switch(c.Type) {
				case 0x26: {
					long n = v is string ? long.Parse((string)v) : Convert.ToInt64(v);
					Byte(c.Length);
					if(c.Length == 1) Byte((byte)n); else if(c.Length == 2) UShort((ushort)n); else if(c.Length == 4) Int((int)n); else Long(n);
					break;
				}
				case 0x68: Byte(1); Byte(Convert.ToDouble(v) != 0 ? 1 : 0); break;
				case 0x6D: Byte(c.Length); if(c.Length == 4) bw.Write(Convert.ToSingle(v)); else bw.Write(Convert.ToDouble(v)); break;
				case 0x6E: {
					long units = (long)Math.Round(ToDecimal(v) * 10000m);
					Byte(8); Int((int)(units >> 32)); Int((int)units);
					break;
				}
				case 0x6F: {
					int days; uint ticks;
					ToSqlDateTime(Engine.ParseDate(v), out days, out ticks);
					Byte(8); Int(days); bw.Write(ticks);
					break;
				}
				case 0x24: Byte(16); Bytes(v is byte[] ? (byte[])v : Guid.Parse((string)v).ToByteArray()); break;
				case 0x6A: case 0x6C: {
					decimal d = Math.Round(ToDecimal(v), c.Scale);
					int[] bits = decimal.GetBits(decimal.Truncate(Math.Abs(d) * Pow10(c.Scale)));
					Byte(17); Byte(d < 0 ? 0 : 1); Int(bits[0]); Int(bits[1]); Int(bits[2]); Int(0);
					break;
				}
				default: {
					byte[] data = c.Type == 0xA5 ? (v is byte[] ? (byte[])v : Encoding.UTF8.GetBytes(Convert.ToString(v, System.Globalization.CultureInfo.InvariantCulture)))
						: Encoding.Unicode.GetBytes(v is byte[] ? Encoding.UTF8.GetString((byte[])v) : Convert.ToString(v, System.Globalization.CultureInfo.InvariantCulture));
					if(c.IsMax) {
						Long(data.Length);
						if(data.Length > 0) { Int(data.Length); Bytes(data); }
						Int(0);
					} else {
						UShort(data.Length); Bytes(data);
					}
					break;
				}
			}
		}
		static decimal Pow10(int n) { decimal r = 1; while(n-- > 0) r *= 10; return r; }
		static decimal ToDecimal(object v) { return v is string ? decimal.Parse((string)v, System.Globalization.CultureInfo.InvariantCulture) : Convert.ToDecimal(v); }

		public static void ToSqlDateTime(DateTime value, out int days, out uint ticks) {
			days = (value.Date - new DateTime(1900, 1, 1)).Days;
			long t = (long)Math.Round(value.TimeOfDay.Ticks * 300.0 / TimeSpan.TicksPerSecond);
			if(t >= 300L * 86400) { days++; t = 0; }
			ticks = (uint)t;
		}
		public static DateTime FromSqlDateTime(int days, uint ticks) {
			return new DateTime(1900, 1, 1).AddDays(days).AddTicks((long)Math.Round(ticks * (double)TimeSpan.TicksPerSecond / 300));
		}
	}
}
