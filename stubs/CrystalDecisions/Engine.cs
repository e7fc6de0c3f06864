// Stand-in for SAP Crystal Reports' CrystalDecisions.CrystalReports.Engine (ReportDocument,
// ReportClass): Crystal Reports can't be had here and its report engine is not rebuilt. A report
// keeps what the program gives it (the .rpt path given to Load, the data source, the parameter
// values) and writes them as a plain PDF text listing - no layout engine, the .rpt is not read:
//  - Export() (ExportOptions: DiskFile + PortableDocFormat + DiskFileDestinationOptions),
//    ExportToDisk and ExportToStream write/return that PDF;
//  - PrintToPrinter writes the same PDF (with the printer name and copies) to the print folder:
//    the folder named by the environment variable SIERRA_IMPRESIONES, or else
//    <drive of the working folder>\SierraDocs\Impresiones (C:\SierraDocs\Impresiones on Windows,
//    /<first letter of the working folder>/SierraDocs/Impresiones here), created when missing.
// The report name is the .rpt file name without extension (Load) or the generated class's
// ResourceName without ".rpt" (ReportClass). Load requires the .rpt file to exist (any content).
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Globalization;
using System.IO;
using System.Reflection;
using CrystalDecisions.Shared;

namespace CrystalDecisions.CrystalReports.Engine
{
    public class ReportDocument : Component
    {
        private string rutaRpt;
        private readonly List<DataTable> datos = new List<DataTable>();
        private readonly ParameterFields parametros = new ParameterFields();
        private ExportOptions opcionesExport = new ExportOptions();
        private PrintOptions opcionesImpresion = new PrintOptions();
        private ReportDefinition definicion;

        /// <summary>Takes a report file; what was set before (data, parameters, options) is dropped.</summary>
        public virtual void Load(string filename)
        {
            if (string.IsNullOrEmpty(filename) || !File.Exists(filename))
                throw new FileNotFoundException("Load report failed: " + filename, filename);
            Close();
            rutaRpt = filename;
        }

        public virtual void Close()
        {
            rutaRpt = null;
            datos.Clear();
            parametros.Limpiar();
            opcionesExport = new ExportOptions();
            opcionesImpresion = new PrintOptions();
        }

        public virtual void SetDataSource(DataTable dataTable)
        {
            datos.Clear();
            datos.Add(dataTable.Copy());
        }

        public virtual void SetDataSource(DataSet dataSet)
        {
            datos.Clear();
            foreach (DataTable tabla in dataSet.Tables)
                datos.Add(tabla.Copy());
        }

        public virtual void SetDataSource(DataView dataView)
        {
            datos.Clear();
            datos.Add(dataView.ToTable());
        }

        /// <summary>A list of objects: one row per item, one column per public property.</summary>
        public virtual void SetDataSource(IEnumerable enumerable)
        {
            var tabla = new DataTable("Datos");
            foreach (object item in enumerable)
            {
                if (item is DataRowView vista)
                {
                    if (tabla.Columns.Count == 0) tabla = vista.Row.Table.Clone();
                    tabla.ImportRow(vista.Row);
                    continue;
                }
                PropertyInfo[] propiedades = item.GetType().GetProperties(BindingFlags.Public | BindingFlags.Instance);
                if (tabla.Columns.Count == 0)
                    foreach (PropertyInfo p in propiedades) tabla.Columns.Add(p.Name, typeof(object));
                DataRow fila = tabla.NewRow();
                foreach (PropertyInfo p in propiedades)
                    if (tabla.Columns.Contains(p.Name) && p.GetIndexParameters().Length == 0)
                        fila[p.Name] = p.GetValue(item, null) ?? DBNull.Value;
                tabla.Rows.Add(fila);
            }
            datos.Clear();
            datos.Add(tabla);
        }

        /// <summary>Sets (or replaces) the value of a parameter field by name.</summary>
        public virtual void SetParameterValue(string name, object val)
        {
            parametros.Fijar(name, val);
        }

        public ParameterFields ParameterFields => parametros;

        public ExportOptions ExportOptions => opcionesExport;

        public PrintOptions PrintOptions => opcionesImpresion;

        public ReportDefinition ReportDefinition => definicion ?? (definicion = new ReportDefinition());

        public DataDefinition DataDefinition => new DataDefinition(parametros);

        /// <summary>Exports as ExportOptions say: only DiskFile + PortableDocFormat is provided.</summary>
        public virtual void Export()
        {
            if (opcionesExport.ExportDestinationType != ExportDestinationType.DiskFile)
                throw new InvalidOperationException("Export: only ExportDestinationType.DiskFile is provided.");
            var disco = opcionesExport.DestinationOptions as DiskFileDestinationOptions;
            if (disco == null || string.IsNullOrEmpty(disco.DiskFileName))
                throw new InvalidOperationException("Export: no DiskFileDestinationOptions.DiskFileName.");
            ExportToDisk(opcionesExport.ExportFormatType, disco.DiskFileName);
        }

        public virtual void ExportToDisk(ExportFormatType formatType, string fileName)
        {
            File.WriteAllBytes(fileName, Pdf(formatType, null));
        }

        public virtual Stream ExportToStream(ExportFormatType formatType)
        {
            return new MemoryStream(Pdf(formatType, null));
        }

        /// <summary>Writes the report as a PDF into the print folder (see the top of this file).</summary>
        public virtual void PrintToPrinter(int nCopies, bool collated, int startPageN, int endPageN)
        {
            string carpeta = Environment.GetEnvironmentVariable("SIERRA_IMPRESIONES");
            if (string.IsNullOrEmpty(carpeta))
            {
                string unidad = Environment.CurrentDirectory.Substring(0, 2);
                carpeta = Path.Combine(unidad + Path.DirectorySeparatorChar, "SierraDocs", "Impresiones");
            }
            Directory.CreateDirectory(carpeta);
            string impresora = string.IsNullOrEmpty(opcionesImpresion.PrinterName) ? "(predeterminada)" : opcionesImpresion.PrinterName;
            var encabezado = new List<string>
            {
                "Impresora: " + impresora,
                "Copias: " + nCopies.ToString(CultureInfo.InvariantCulture) + (collated ? " (intercaladas)" : ""),
                "Paginas: " + (startPageN == 0 && endPageN == 0 ? "todas"
                    : startPageN.ToString(CultureInfo.InvariantCulture) + "-" + endPageN.ToString(CultureInfo.InvariantCulture))
            };
            string baseNombre = Path.Combine(carpeta, NombreArchivo(NombreReporte) + " " + DateTime.Now.ToString("yyyyMMdd-HHmmss-fff", CultureInfo.InvariantCulture));
            string archivo = baseNombre + ".pdf";
            for (int n = 2; File.Exists(archivo); n++)
                archivo = baseNombre + "-" + n.ToString(CultureInfo.InvariantCulture) + ".pdf";
            File.WriteAllBytes(archivo, Pdf(ExportFormatType.PortableDocFormat, encabezado));
        }

        /// <summary>Name shown in the output: the .rpt file name, or the generated class's resource.</summary>
        internal virtual string NombreReporte
        {
            get
            {
                if (rutaRpt == null) return GetType().Name;
                string nombre = rutaRpt.Substring(rutaRpt.LastIndexOfAny(new[] { '\\', '/' }) + 1);
                return nombre.EndsWith(".rpt", StringComparison.OrdinalIgnoreCase) ? nombre.Substring(0, nombre.Length - 4) : nombre;
            }
        }

        /// <summary>A plain ReportDocument holds a report only after Load.</summary>
        internal virtual bool Cargado => rutaRpt != null;

        private byte[] Pdf(ExportFormatType formato, List<string> encabezado)
        {
            if (formato != ExportFormatType.PortableDocFormat)
                throw new NotSupportedException("Export: only ExportFormatType.PortableDocFormat is provided.");
            return TextoPdf.Escribir(NombreReporte, Lineas(encabezado));
        }

        /// <summary>The text of the report: name, file, parameters and data rows.</summary>
        internal List<string> Lineas(List<string> encabezado)
        {
            if (!Cargado)
                throw new InvalidOperationException("The report has not been loaded (ReportDocument.Load).");
            var lineas = new List<string> { "Reporte: " + NombreReporte };
            if (rutaRpt != null) lineas.Add("Archivo: " + rutaRpt);
            if (encabezado != null) lineas.AddRange(encabezado);
            lineas.Add("");
            lineas.Add("Parametros:");
            foreach (ParameterField p in parametros)
                lineas.AddRange(TextoPdf.Partir("  " + p.Name + " = ", new[] { Texto(p.CurrentValue) }, ""));
            foreach (DataTable tabla in datos)
            {
                lineas.Add("");
                lineas.Add("Datos: " + tabla.TableName + " (" + tabla.Rows.Count.ToString(CultureInfo.InvariantCulture) + " filas)");
                int n = 0;
                foreach (DataRow fila in tabla.Rows)
                {
                    n++;
                    var campos = new List<string>();
                    foreach (DataColumn c in tabla.Columns)
                        campos.Add(c.ColumnName + ": " + Texto(fila[c]));
                    lineas.AddRange(TextoPdf.Partir("  " + n.ToString(CultureInfo.InvariantCulture) + ". ", campos, " | "));
                }
            }
            return lineas;
        }

        /// <summary>Values as text: numbers and dates in the invariant culture, binary data by size.</summary>
        internal static string Texto(object valor)
        {
            if (valor == null || valor is DBNull) return "";
            if (valor is byte[] bytes) return "[" + bytes.Length.ToString(CultureInfo.InvariantCulture) + " bytes]";
            if (valor is IFormattable f) return f.ToString(null, CultureInfo.InvariantCulture);
            return valor.ToString();
        }

        private static string NombreArchivo(string nombre)
        {
            foreach (char c in Path.GetInvalidFileNameChars()) nombre = nombre.Replace(c, '_');
            return nombre.Replace('\\', '_');
        }
    }

    /// <summary>Base of the generated (strongly typed) report classes: one class per report,
    /// naming its .rpt through ResourceName. The .rpt itself is not read.</summary>
    public class ReportClass : ReportDocument
    {
        public virtual string ResourceName { get; set; }

        public virtual string FullResourceName { get; set; }

        public virtual bool NewGenerator { get; set; }

        internal override string NombreReporte
        {
            get
            {
                string nombre = ResourceName;
                if (string.IsNullOrEmpty(nombre)) return base.NombreReporte;
                return nombre.EndsWith(".rpt", StringComparison.OrdinalIgnoreCase) ? nombre.Substring(0, nombre.Length - 4) : nombre;
            }
        }

        internal override bool Cargado => true;
    }

    public class PrintOptions
    {
        public string PrinterName { get; set; } = "";
    }

    /// <summary>The report's sections as generated classes reach them (Sections(0), ...).</summary>
    public class ReportDefinition
    {
        public Sections Sections { get; } = new Sections();
    }

    public class Sections : IEnumerable
    {
        private readonly List<Section> lista = new List<Section>();

        /// <summary>Section n+1 (Section1, Section2, ...); there is no layout, so each index asked for exists.</summary>
        public Section this[int index]
        {
            get
            {
                while (lista.Count <= index) lista.Add(new Section("Section" + (lista.Count + 1).ToString(CultureInfo.InvariantCulture)));
                return lista[index];
            }
        }

        public Section this[string sectionName]
        {
            get
            {
                foreach (Section s in lista)
                    if (string.Equals(s.Name, sectionName, StringComparison.OrdinalIgnoreCase)) return s;
                throw new ArgumentException("No section " + sectionName);
            }
        }

        public int Count => lista.Count;

        public IEnumerator GetEnumerator() => lista.GetEnumerator();
    }

    public class Section
    {
        internal Section(string nombre) { Name = nombre; }

        public string Name { get; }
    }

    /// <summary>The parameter fields as generated classes reach them (ParameterFields(0), ...).</summary>
    public class DataDefinition
    {
        internal DataDefinition(ParameterFields campos) { ParameterFields = campos; }

        public ParameterFields ParameterFields { get; }
    }
}
