// Stand-in for the outside library "EncryptionClassLibrary" (Encryption.Symmetric / Encryption.Data),
// which can't be had. Written from its callers (Utility.SymmetricEncryption, frmSystemConfiguration):
// real symmetric encryption (Rijndael, 128-bit block, CBC, PKCS7 padding) of text held in Data objects,
// with the encrypted bytes handed over as hex.
using System;
using System.Security.Cryptography;
using System.Text;

namespace EncryptionClassLibrary {
	public class Encryption {

		// Bytes with the text, hex views the callers use.
		public class Data {
			public static Encoding DefaultEncoding = Encoding.UTF8;
			private byte[] _b = new byte[0];

			public Data() { }

			public Data(string s) {
				Text = s;
			}

			public Data(byte[] b) {
				Bytes = b;
			}

			public byte[] Bytes {
				get { return _b; }
				set { _b = value ?? new byte[0]; }
			}

			public string Text {
				get { return DefaultEncoding.GetString(_b); }
				set { _b = DefaultEncoding.GetBytes(value ?? ""); }
			}

			// Upper-case hex of the bytes; setting it accepts either case.
			public string Hex {
				get {
					StringBuilder sb = new StringBuilder(_b.Length * 2);
					foreach (byte x in _b) sb.Append(x.ToString("X2"));
					return sb.ToString();
				}
				set {
					string h = (value ?? "").Trim();
					if (h.Length % 2 != 0) throw new FormatException("A hex string must have an even number of digits.");
					byte[] b = new byte[h.Length / 2];
					for (int i = 0; i < b.Length; i++) b[i] = Convert.ToByte(h.Substring(i * 2, 2), 16);
					_b = b;
				}
			}

			public override string ToString() {
				return Text;
			}
		}

		public class Symmetric {
			public enum Provider {
				Rijndael
			}

			// The fixed initialization vector used when the caller asks for the default one, so the
			// same text under the same key always gives the same hex (the program compares stored values).
			private static readonly byte[] DefaultIV = Encoding.ASCII.GetBytes("Zenbevel.Sym.IV!");

			private readonly SymmetricAlgorithm _alg;

			public Symmetric(Provider provider, bool useDefaultInitializationVector) {
				switch (provider) {
					default:
						_alg = new RijndaelManaged();
						_alg.BlockSize = 128;
						break;
				}
				_alg.Mode = CipherMode.CBC;
				_alg.Padding = PaddingMode.PKCS7;
				if (useDefaultInitializationVector) {
					_alg.IV = DefaultIV;
				} else {
					_alg.GenerateIV();
				}
			}

			// The key data is fitted to a legal key size: shorter keys are repeated up to the
			// smallest legal size that holds them, longer ones are cut at the largest.
			private byte[] FitKey(Data key) {
				byte[] k = key == null ? new byte[0] : key.Bytes;
				if (k.Length == 0) throw new CryptographicException("No key was given.");
				int size = 0;
				foreach (KeySizes ks in _alg.LegalKeySizes) {
					for (int bits = ks.MinSize; bits <= ks.MaxSize; bits += Math.Max(ks.SkipSize, 1)) {
						int bytes = bits / 8;
						if (bytes >= k.Length && (size == 0 || bytes < size)) size = bytes;
						if (ks.SkipSize == 0) break;
					}
				}
				if (size == 0) size = _alg.LegalKeySizes[0].MaxSize / 8;
				byte[] fitted = new byte[size];
				for (int i = 0; i < size; i++) fitted[i] = k[i % k.Length];
				return fitted;
			}

			public Data Encrypt(Data d, Data key) {
				_alg.Key = FitKey(key);
				using (ICryptoTransform t = _alg.CreateEncryptor()) {
					byte[] input = d.Bytes;
					return new Data(t.TransformFinalBlock(input, 0, input.Length));
				}
			}

			public Data Decrypt(Data encryptedData, Data key) {
				_alg.Key = FitKey(key);
				using (ICryptoTransform t = _alg.CreateDecryptor()) {
					byte[] input = encryptedData.Bytes;
					return new Data(t.TransformFinalBlock(input, 0, input.Length));
				}
			}
		}
	}
}
