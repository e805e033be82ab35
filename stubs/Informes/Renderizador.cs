// Stand-in for the report engine, a renderer that cannot be had here. It lays out what the report
// control hands it: the title, each field of the record as "name: value", then the rows as a
// table; as HTML (to show) or as a plain PDF of text lines (to download).
using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;

namespace Informes
{
    /// <summary>
    /// Renderizar produces PDF only when the format is exactly "PDF"; any other value yields UTF-8
    /// HTML. Both outputs take the record's fields from its first row alone, skip them when the
    /// record is null or empty, and leave out the table when filas is null. For PDF, Lineas
    /// flattens everything to text lines, and Pdf splits them into pages of LineasPorPagina lines
    /// and writes Latin-1 objects whose byte offsets fill the cross-reference table.
    /// </summary>
    public static class Renderizador
    {
        private const int LineasPorPagina = 55;

        public static byte[] Renderizar(string formato, string titulo, DataTable registro, DataTable filas)
        {
            return formato == "PDF" ? Pdf(Lineas(titulo, registro, filas)) : Encoding.UTF8.GetBytes(Html(titulo, registro, filas));
        }

        private static string Texto(object valor)
        {
            return valor is DateTime ? ((DateTime)valor).ToString("yyyy-MM-dd HH:mm", CultureInfo.InvariantCulture) : Convert.ToString(valor, CultureInfo.CurrentCulture);
        }

        private static IEnumerable<string> Campos(DataTable registro)
        {
            if (registro == null || registro.Rows.Count == 0) yield break;
            foreach (DataColumn c in registro.Columns)
                yield return c.ColumnName + ": " + Texto(registro.Rows[0][c]);
        }

        private static string Html(string titulo, DataTable registro, DataTable filas)
        {
            var html = new StringBuilder("<h2>" + WebUtility.HtmlEncode(titulo) + "</h2>");
            foreach (string campo in Campos(registro)) html.Append("<div>" + WebUtility.HtmlEncode(campo) + "</div>");
            if (filas == null) return html.ToString();
            html.Append("<table class=\"reporte\"><tr>");
            foreach (DataColumn c in filas.Columns) html.Append("<th>" + WebUtility.HtmlEncode(c.ColumnName) + "</th>");
            html.Append("</tr>");
            foreach (DataRow r in filas.Rows)
                html.Append("<tr>" + string.Concat(r.ItemArray.Select(v => "<td>" + WebUtility.HtmlEncode(Texto(v)) + "</td>")) + "</tr>");
            return html.Append("</table>").ToString();
        }

        private static List<string> Lineas(string titulo, DataTable registro, DataTable filas)
        {
            var lineas = new List<string> { titulo, "" };
            lineas.AddRange(Campos(registro));
            if (filas == null) return lineas;
            lineas.Add("");
            lineas.Add(string.Join(" | ", filas.Columns.Cast<DataColumn>().Select(c => c.ColumnName)));
            lineas.AddRange(filas.Rows.Cast<DataRow>().Select(r => string.Join(" | ", r.ItemArray.Select(Texto))));
            return lineas;
        }

        // A PDF 1.4 of Helvetica text lines, LineasPorPagina lines a page (from y 800 down by 14 pt: the last at y 44).
        private static byte[] Pdf(List<string> lineas)
        {
            var paginas = new List<List<string>>();
            for (int i = 0; i < lineas.Count; i += LineasPorPagina) paginas.Add(lineas.Skip(i).Take(LineasPorPagina).ToList());
            var objetos = new List<string>
            {
                "<< /Type /Catalog /Pages 2 0 R >>",
                "<< /Type /Pages /Kids [" + string.Join(" ", paginas.Select((p, i) => (4 + 2 * i) + " 0 R")) + "] /Count " + paginas.Count + " >>",
                "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>"
            };
            foreach (var pagina in paginas)
            {
                var contenido = new StringBuilder("BT /F1 10 Tf 14 TL 40 800 Td\n");
                foreach (string linea in pagina)
                    contenido.Append("(" + linea.Replace("\\", "\\\\").Replace("(", "\\(").Replace(")", "\\)") + ") Tj T*\n");
                contenido.Append("ET");
                objetos.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Resources << /Font << /F1 3 0 R >> >> /Contents " + (objetos.Count + 2) + " 0 R >>");
                objetos.Add("<< /Length " + contenido.Length + " >>\nstream\n" + contenido + "\nendstream");
            }
            var latin1 = Encoding.GetEncoding(28591);
            using (var salida = new MemoryStream())
            {
                var posiciones = new List<long>();
                Action<string> escribir = s => { byte[] b = latin1.GetBytes(s); salida.Write(b, 0, b.Length); };
                escribir("%PDF-1.4\n");
                for (int i = 0; i < objetos.Count; i++)
                {
                    posiciones.Add(salida.Position);
                    escribir((i + 1) + " 0 obj\n" + objetos[i] + "\nendobj\n");
                }
                long xref = salida.Position;
                escribir("xref\n0 " + (objetos.Count + 1) + "\n0000000000 65535 f \n" + string.Concat(posiciones.Select(p => p.ToString("D10") + " 00000 n \n")));
                escribir("trailer\n<< /Size " + (objetos.Count + 1) + " /Root 1 0 R >>\nstartxref\n" + xref + "\n%%EOF\n");
                return salida.ToArray();
            }
        }
    }
}
