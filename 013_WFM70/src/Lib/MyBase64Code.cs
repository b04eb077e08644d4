using System;
using System.Text;

namespace WFM70.Lib
{
	/// <summary>
	/// Passwords in SMC_AGENT_INFO.PASSWORD are kept Base64-encoded.
	/// </summary>
	public class MyBase64Code
	{
		public MyBase64Code()
		{
		}

		public string Base64Encode(string src)
		{
			return Convert.ToBase64String(Encoding.UTF8.GetBytes(src == null ? "" : src));
		}

		/// <summary>
		/// True when the plain text encodes to the stored value.
		/// </summary>
		public bool IsMatched(string plain, string encoded)
		{
			return Base64Encode(plain) == (encoded == null ? "" : encoded);
		}
	}
}
