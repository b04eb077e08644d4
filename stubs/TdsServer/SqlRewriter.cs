// Stand-in for SQL Server (stubs/TdsServer): turns the T-SQL forms the web site's pages use into
// PostgreSQL, and splits a batch into its statements. Forms PostgreSQL takes through a function or
// operator of its own (ISNULL, GETDATE, + on strings, datetime + n) are left as written and
// defined in setup.sql; only what it cannot parse is rewritten here:
// CONVERT(type, x[, style]), DATEDIFF(part, ...), TOP n, N'...', [name], DELETE without FROM,
// and '' after = is typed text (PostgreSQL would read it as the int it is compared with and fail).
using System;
using System.Collections.Generic;
using System.Text;

namespace TdsServer
{
	public class SqlRewriter
	{
		enum K { Space, Comment, Str, Word, Num, Param, Punct }

		class Tok
		{
			public K Kind;
			public string Text;
			public Tok(K kind, string text) { Kind = kind; Text = text; }
			public bool Is(string word) { return Kind == K.Word && string.Equals(Text, word, StringComparison.OrdinalIgnoreCase); }
			public bool IsP(string p) { return Kind == K.Punct && Text == p; }
		}

		/// <summary>One statement of a batch: the PostgreSQL text and the words of the original,
		/// from which result column names take back the case they were written in.</summary>
		public class Statement
		{
			public string Sql;
			public string Verb;
			/// <summary>The T-SQL parameter (without @) of each @_pN in Sql: every use is a parameter
			/// of its own, so PostgreSQL deduces its type where it stands, as T-SQL converts it.</summary>
			public List<string> Params = new List<string>();
			public Dictionary<string, string> Names = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
		}

		/// <summary>
		/// Only these four words open a statement here, whereas SQL Server also runs statements
		/// such as DECLARE, SET, IF or EXEC, which this splitter does not recognise as a start.
		/// </summary>
		static readonly string[] StatementStarts = { "SELECT", "INSERT", "UPDATE", "DELETE" };

		public static List<Statement> Split(string tsql)
		{
			List<Tok> toks = Tokenize(tsql);
			List<Statement> result = new List<Statement>();
			int start = 0, depth = 0;
			string verb = null;
			bool insertHasSource = false;
			Tok prev = null;

			for (int i = 0; i <= toks.Count; i++)
			{
				bool cut = false;
				Tok t = i < toks.Count ? toks[i] : null;
				if (t == null) cut = true;
				else if (t.IsP("(")) depth++;
				else if (t.IsP(")")) depth--;
				else if (depth == 0 && t.IsP(";")) cut = true;
				else if (depth == 0 && t.Kind == K.Word && Array.IndexOf(StatementStarts, t.Text.ToUpperInvariant()) >= 0)
				{
					if (verb == null) verb = t.Text.ToUpperInvariant();
					else if (t.Is("SELECT") && (prev != null && (prev.Is("UNION") || prev.Is("ALL") || prev.Is("EXCEPT") || prev.Is("INTERSECT"))))
					{ }
					else if (t.Is("SELECT") && verb == "INSERT" && !insertHasSource) insertHasSource = true;
					else cut = true;
				}
				else if (depth == 0 && t.Is("VALUES") && verb == "INSERT") insertHasSource = true;

				if (cut)
				{
					int end = i;
					// A piece in which none of the four words stands outside parentheses is
					// dropped without being run, so a batch of only "SET NOCOUNT ON" yields no
					// statement, whereas SQL Server executes it.
					if (verb != null)
					{
						Statement s = new Statement();
						s.Verb = verb;
						StringBuilder sb = new StringBuilder();
						Rewrite(toks, start, end, sb, s.Params);
						s.Sql = sb.ToString().Trim();
						for (int j = start; j < end; j++)
							if (toks[j].Kind == K.Word && !s.Names.ContainsKey(toks[j].Text)) s.Names[toks[j].Text] = toks[j].Text;
						result.Add(s);
					}
					verb = null; insertHasSource = false; depth = 0;
					if (t != null && t.IsP(";")) start = i + 1;
					else
					{
						start = i;
						if (t != null) { verb = t.Text.ToUpperInvariant(); }
					}
				}
				if (t != null && t.Kind != K.Space && t.Kind != K.Comment) prev = t;
			}
			return result;
		}

		static List<Tok> Tokenize(string s)
		{
			List<Tok> list = new List<Tok>();
			int i = 0, n = s.Length;
			while (i < n)
			{
				char c = s[i];
				int b = i;
				if (char.IsWhiteSpace(c))
				{
					while (i < n && char.IsWhiteSpace(s[i])) i++;
					list.Add(new Tok(K.Space, s.Substring(b, i - b)));
				}
				else if (c == '-' && i + 1 < n && s[i + 1] == '-')
				{
					while (i < n && s[i] != '\n') i++;
					list.Add(new Tok(K.Comment, s.Substring(b, i - b)));
				}
				else if (c == '/' && i + 1 < n && s[i + 1] == '*')
				{
					int e = s.IndexOf("*/", i + 2, StringComparison.Ordinal);
					i = e < 0 ? n : e + 2;
					list.Add(new Tok(K.Comment, s.Substring(b, i - b)));
				}
				else if (c == '\'' || ((c == 'N' || c == 'n') && i + 1 < n && s[i + 1] == '\''))
				{
					// N'...' is the same string to PostgreSQL.
					if (c != '\'') { i++; b = i; }
					i++;
					while (i < n)
					{
						if (s[i] == '\'')
						{
							if (i + 1 < n && s[i + 1] == '\'') { i += 2; continue; }
							i++; break;
						}
						i++;
					}
					list.Add(new Tok(K.Str, s.Substring(b, i - b)));
				}
				else if (c == '[')
				{
					int e = s.IndexOf(']', i);
					i = e < 0 ? n : e + 1;
					string name = s.Substring(b + 1, i - b - 2);
					list.Add(new Tok(K.Word, name.IndexOf(' ') >= 0 ? "\"" + name.ToLowerInvariant() + "\"" : name));
				}
				else if (c == '"')
				{
					int e = s.IndexOf('"', i + 1);
					i = e < 0 ? n : e + 1;
					list.Add(new Tok(K.Word, s.Substring(b, i - b)));
				}
				else if (c == '@')
				{
					i++;
					while (i < n && (char.IsLetterOrDigit(s[i]) || s[i] == '_' || s[i] == '@' || s[i] == '#')) i++;
					list.Add(new Tok(K.Param, s.Substring(b, i - b)));
				}
				else if (char.IsDigit(c) || (c == '.' && i + 1 < n && char.IsDigit(s[i + 1])))
				{
					while (i < n && (char.IsDigit(s[i]) || s[i] == '.')) i++;
					list.Add(new Tok(K.Num, s.Substring(b, i - b)));
				}
				else if (char.IsLetter(c) || c == '_' || c == '#')
				{
					while (i < n && (char.IsLetterOrDigit(s[i]) || s[i] == '_' || s[i] == '#' || s[i] == '$')) i++;
					list.Add(new Tok(K.Word, s.Substring(b, i - b)));
				}
				else
				{
					i++;
					if (i < n && ((c == '<' && (s[i] == '>' || s[i] == '=')) || (c == '>' && s[i] == '=') || (c == '!' && s[i] == '=')))
						i++;
					list.Add(new Tok(K.Punct, s.Substring(b, i - b)));
				}
			}
			return list;
		}

		static int Next(List<Tok> toks, int i, int end)
		{
			while (i < end && (toks[i].Kind == K.Space || toks[i].Kind == K.Comment)) i++;
			return i;
		}

		static int Close(List<Tok> toks, int open, int end)
		{
			int depth = 0;
			for (int i = open; i < end; i++)
			{
				if (toks[i].IsP("(")) depth++;
				else if (toks[i].IsP(")") && --depth == 0) return i;
			}
			return end;
		}

		/// <summary>The arguments of a call whose "(" stands at open, as [start, end) ranges.</summary>
		static List<int[]> Args(List<Tok> toks, int open, int close)
		{
			List<int[]> args = new List<int[]>();
			int depth = 0, start = open + 1;
			for (int i = open + 1; i < close; i++)
			{
				if (toks[i].IsP("(")) depth++;
				else if (toks[i].IsP(")")) depth--;
				else if (depth == 0 && toks[i].IsP(","))
				{
					args.Add(new int[] { start, i });
					start = i + 1;
				}
			}
			args.Add(new int[] { start, close });
			return args;
		}

		static string Text(List<Tok> toks, int start, int end)
		{
			StringBuilder sb = new StringBuilder();
			for (int i = start; i < end; i++) sb.Append(toks[i].Text);
			return sb.ToString().Trim();
		}

		static string Sub(List<Tok> toks, int start, int end, List<string> refs)
		{
			StringBuilder sb = new StringBuilder();
			Rewrite(toks, start, end, sb, refs);
			return sb.ToString().Trim();
		}

		static void Rewrite(List<Tok> toks, int start, int end, StringBuilder sb, List<string> refs)
		{
			string limit = null;
			Tok last = null;
			for (int i = start; i < end; i++)
			{
				Tok t = toks[i], before = last;
				if (t.Kind != K.Space && t.Kind != K.Comment) last = t;
				int nx = Next(toks, i + 1, end);
				bool call = nx < end && toks[nx].IsP("(");

				if (t.Is("CONVERT") && call)
				{
					int close = Close(toks, nx, end);
					List<int[]> a = Args(toks, nx, close);
					string type = Text(toks, a[0][0], a[0][1]).ToUpperInvariant();
					string value = Sub(toks, a[1][0], a[1][1], refs);
					string style = a.Count > 2 ? Sub(toks, a[2][0], a[2][1], refs) : null;
					string baseType = type.Split('(')[0].Trim();
					if (baseType == "VARCHAR" || baseType == "NVARCHAR" || baseType == "CHAR" || baseType == "NCHAR")
					{
						int len = 30;
						int p = type.IndexOf('(');
						if (p > 0) int.TryParse(type.Substring(p + 1).TrimEnd(')', ' '), out len);
						if (style != null) sb.Append("left(tsql_style(").Append(value).Append(", ").Append(style).Append("), ").Append(len).Append(")");
						else sb.Append("CAST(").Append(value).Append(" AS varchar(").Append(len).Append("))");
					}
					else if (baseType == "DATETIME" || baseType == "SMALLDATETIME" || baseType == "DATE")
						sb.Append("tsql_datetime(").Append(value).Append(", ").Append(style ?? "0").Append(")");
					else
						sb.Append("CAST(").Append(value).Append(" AS ").Append(type).Append(")");
					i = close;
				}
				else if (t.Is("DATEDIFF") && call)
				{
					int close = Close(toks, nx, end);
					List<int[]> a = Args(toks, nx, close);
					sb.Append("datediff('").Append(Text(toks, a[0][0], a[0][1])).Append("', ")
					  .Append(Sub(toks, a[1][0], a[1][1], refs)).Append(", ").Append(Sub(toks, a[2][0], a[2][1], refs)).Append(")");
					i = close;
				}
				else if (t.Is("SELECT") && nx < end && toks[nx].Is("TOP"))
				{
					int num = Next(toks, nx + 1, end);
					limit = toks[num].Text;
					sb.Append(t.Text);
					i = num;
				}
				else if (t.Is("DELETE") && nx < end && toks[nx].Kind == K.Word && !toks[nx].Is("FROM"))
					sb.Append("DELETE FROM");
				else if (t.IsP("("))
				{
					int close = Close(toks, i, end);
					sb.Append("(");
					Rewrite(toks, i + 1, close, sb, refs);
					if (close < end) sb.Append(")");
					i = close;
				}
				else if (t.Kind == K.Param)
				{
					sb.Append("@_p").Append(refs.Count);
					refs.Add(t.Text.Substring(1));
				}
				else if (t.Kind == K.Str && t.Text == "''" && before != null && before.IsP("="))
					sb.Append("''::text");
				else if (t.Kind == K.Comment)
					sb.Append(t.Text.StartsWith("--") ? "" : " ");
				else
					sb.Append(t.Text);
			}
			if (limit != null) sb.Append(" LIMIT ").Append(limit);
		}
	}
}
