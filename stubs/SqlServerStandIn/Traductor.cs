// Part of the SQL Server stand-in: rewrites the T-SQL forms the program sends into SQLite.
// Handled: top N, '+' joining strings, cast(x as varchar(max)), convert(varchar[(n)], x[, style]),
// getdate(), scope_identity() and dateadd(part, n, date). String literals are never touched.
using System;
using System.Collections.Generic;
using System.Text;
using System.Text.RegularExpressions;

namespace SqlServerStandIn
{
    public static class Traductor
    {
        private const char Marca = '\u0001';
        private static readonly RegexOptions Opciones = RegexOptions.IgnoreCase | RegexOptions.CultureInvariant;

        public static string Traducir(string sql)
        {
            if (string.IsNullOrEmpty(sql)) return sql;
            var literales = new List<string>();
            string texto = Enmascarar(sql, literales);
            texto = UnirCadenas(texto);
            texto = Top(texto);
            texto = Funcion(texto, "convert", Convert);
            texto = Funcion(texto, "dateadd", DateAdd);
            // cast(x as varchar(n)) becomes plain text here with no cut to n characters, whereas
            // SQL Server truncates to n, or to 30 when no length is given.
            texto = Regex.Replace(texto, @"\bas\s+n?varchar\s*(\(\s*(max|\d+)\s*\))?", "as text", Opciones);
            texto = Regex.Replace(texto, @"\bgetdate\s*\(\s*\)", "datetime('now','localtime')", Opciones);
            texto = Regex.Replace(texto, @"\bscope_identity\s*\(\s*\)", "last_insert_rowid()", Opciones);
            return Regex.Replace(texto, Marca + @"(\d+)" + Marca, m => literales[int.Parse(m.Groups[1].Value)]);
        }

        // Replaces every 'literal' by a numbered mark, so that no rewrite looks inside it.
        private static string Enmascarar(string sql, List<string> literales)
        {
            var salida = new StringBuilder();
            for (int i = 0; i < sql.Length; i++)
            {
                if (sql[i] != '\'') { salida.Append(sql[i]); continue; }
                int fin = i + 1;
                while (fin < sql.Length && (sql[fin] != '\'' || (fin + 1 < sql.Length && sql[fin + 1] == '\'')))
                    fin += sql[fin] == '\'' ? 2 : 1;
                literales.Add(sql.Substring(i, Math.Min(fin, sql.Length - 1) - i + 1));
                salida.Append(Marca).Append(literales.Count - 1).Append(Marca);
                i = fin;
            }
            return salida.ToString();
        }

        // '+' next to a string literal or to a cast/convert to varchar joins strings: '||'.
        private static string UnirCadenas(string sql)
        {
            // Two string columns joined by '+' keep '+' here, which SQLite takes as numeric
            // addition; SQL Server concatenates them.
            var salida = new StringBuilder(sql);
            for (int i = sql.Length - 1; i >= 0; i--)
                if (sql[i] == '+' && (EsCadenaAntes(sql, i) || EsCadenaDespues(sql, i)))
                {
                    salida.Remove(i, 1).Insert(i, "||");
                }
            return salida.ToString();
        }

        private static bool EsCadenaAntes(string sql, int pos)
        {
            int i = pos - 1;
            while (i >= 0 && char.IsWhiteSpace(sql[i])) i--;
            if (i < 0) return false;
            if (sql[i] == Marca) return true;
            if (sql[i] != ')') return false;
            int nivel = 0, j = i;
            for (; j >= 0; j--)
            {
                if (sql[j] == ')') nivel++;
                if (sql[j] == '(' && --nivel == 0) break;
            }
            return j > 0 && EsConversionATexto(sql.Substring(0, j), sql.Substring(j, i - j + 1));
        }

        private static bool EsCadenaDespues(string sql, int pos)
        {
            var m = Regex.Match(sql.Substring(pos + 1), @"^\s*(" + Marca + @"|(cast|convert)\s*\()", Opciones);
            if (!m.Success) return false;
            if (m.Groups[2].Success)
            {
                int inicio = pos + 1 + m.Length - 1;
                int fin = Cierre(sql, inicio);
                return EsConversionATexto(m.Groups[2].Value, sql.Substring(inicio, fin - inicio + 1));
            }
            return true;
        }

        private static bool EsConversionATexto(string antes, string argumentos)
        {
            return Regex.IsMatch(antes, @"\b(cast|convert)\s*$", Opciones) && Regex.IsMatch(argumentos, @"\bn?varchar\b", Opciones);
        }

        // Position of the parenthesis that closes the one at 'abre'.
        private static int Cierre(string sql, int abre)
        {
            int nivel = 0;
            for (int i = abre; i < sql.Length; i++)
            {
                if (sql[i] == '(') nivel++;
                if (sql[i] == ')' && --nivel == 0) return i;
            }
            return sql.Length - 1;
        }

        // select [distinct] top N ... -> select [distinct] ... limit N, at the end of that select.
        private static string Top(string sql)
        {
            // Only a literal number is taken, so top with a variable such as @n is left unchanged;
            // SQL Server accepts that form, but SQLite rejects it.
            var patron = new Regex(@"\bselect\s+(distinct\s+)?top\s*\(?\s*(\d+)\s*\)?\s", Opciones);
            Match m;
            while ((m = patron.Match(sql)).Success)
            {
                int nivel = 0, fin = m.Index + m.Length;
                for (; fin < sql.Length; fin++)
                {
                    if (sql[fin] == '(') nivel++;
                    if (sql[fin] == ')' && --nivel < 0) break;
                    if (sql[fin] == ';' && nivel == 0) break;
                }
                string cuerpo = sql.Substring(m.Index + m.Length, fin - m.Index - m.Length).TrimEnd();
                sql = sql.Substring(0, m.Index) + "select " + m.Groups[1].Value + cuerpo + " limit " + m.Groups[2].Value + " " + sql.Substring(fin);
            }
            return sql;
        }

        // Rewrites every call nombre(args) with the given function of its top-level arguments.
        private static string Funcion(string sql, string nombre, Func<List<string>, string> reescribir)
        {
            var patron = new Regex(@"\b" + nombre + @"\s*\(", Opciones);
            Match m;
            int desde = 0;
            while ((m = patron.Match(sql, desde)).Success)
            {
                int abre = m.Index + m.Length - 1, cierra = Cierre(sql, abre);
                var argumentos = new List<string>();
                int nivel = 0, inicio = abre + 1;
                for (int i = abre + 1; i < cierra; i++)
                {
                    if (sql[i] == '(') nivel++;
                    if (sql[i] == ')') nivel--;
                    if (sql[i] == ',' && nivel == 0) { argumentos.Add(sql.Substring(inicio, i - inicio).Trim()); inicio = i + 1; }
                }
                argumentos.Add(sql.Substring(inicio, cierra - inicio).Trim());
                string nuevo = reescribir(argumentos);
                sql = sql.Substring(0, m.Index) + nuevo + sql.Substring(cierra + 1);
                desde = m.Index + 1;
            }
            return sql;
        }

        private static string Convert(List<string> a)
        {
            var tipo = Regex.Match(a[0], @"^n?varchar\s*(\(\s*(\d+|max)\s*\))?$", Opciones);
            // A convert to a non-character type drops any style argument here, whereas SQL Server
            // applies it, for example when turning strings into dates.
            if (!tipo.Success) return "cast(" + a[1] + " as " + a[0] + ")";
            string estilo = a.Count > 2 ? a[2] : "";
            string valor;
            switch (estilo)
            {
                case "108": valor = "strftime('%H:%M:%S', " + a[1] + ")"; break;
                case "103": valor = "strftime('%d/%m/%Y', " + a[1] + ")"; break;
                case "120": valor = "strftime('%Y-%m-%d %H:%M:%S', " + a[1] + ")"; break;
                // Any other style, such as 112, gives the plain text of the value here instead of
                // the format SQL Server applies for that style.
                default: valor = "cast(" + a[1] + " as text)"; break;
            }
            int largo;
            return int.TryParse(tipo.Groups[2].Value, out largo) ? "substr(" + valor + ", 1, " + largo + ")" : valor;
        }

        private static string DateAdd(List<string> a)
        {
            string parte = a[0].ToLowerInvariant(), unidad;
            switch (parte)
            {
                case "second": case "ss": case "s": unidad = "seconds"; break;
                case "minute": case "mi": case "n": unidad = "minutes"; break;
                case "hour": case "hh": unidad = "hours"; break;
                case "month": case "mm": case "m": unidad = "months"; break;
                case "year": case "yy": case "yyyy": unidad = "years"; break;
                // Any other part, such as week or quarter, adds days here, whereas SQL Server adds
                // weeks or quarters.
                default: unidad = "days"; break;
            }
            return "datetime(" + a[2] + ", printf('%+d " + unidad + "', " + a[1] + "))";
        }
    }
}
