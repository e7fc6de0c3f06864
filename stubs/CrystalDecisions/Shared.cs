// Stand-in for SAP Crystal Reports' CrystalDecisions.Shared (export options, parameter fields,
// request context), part of the plain CrystalDecisions stand-in assembly (see Engine.cs).
using System;
using System.Collections;
using System.Collections.Generic;

namespace CrystalDecisions.Shared
{
    public enum ExportDestinationType
    {
        NoDestination,
        DiskFile
    }

    public enum ExportFormatType
    {
        NoFormat,
        PortableDocFormat
    }

    public class ExportOptions
    {
        public ExportDestinationType ExportDestinationType { get; set; }

        public ExportFormatType ExportFormatType { get; set; }

        /// <summary>A DiskFileDestinationOptions for ExportDestinationType.DiskFile.</summary>
        public object DestinationOptions { get; set; }

        public object FormatOptions { get; set; }
    }

    public class DiskFileDestinationOptions
    {
        public string DiskFileName { get; set; }
    }

    /// <summary>PDF/RTF/Word options; the stand-in always writes every page.</summary>
    public class PdfRtfWordFormatOptions
    {
    }

    public interface IParameterField
    {
        string Name { get; }
    }

    public class ParameterField : IParameterField
    {
        internal ParameterField(string nombre) { Name = nombre; }

        public string Name { get; }

        /// <summary>The value given to ReportDocument.SetParameterValue.</summary>
        public object CurrentValue { get; internal set; }
    }

    /// <summary>The report's parameter fields, in the order they were first set.</summary>
    public class ParameterFields : IEnumerable
    {
        private readonly List<ParameterField> lista = new List<ParameterField>();

        public ParameterField this[int index] => lista[index];

        public ParameterField this[string parameterFieldName] =>
            lista.Find(p => string.Equals(p.Name, parameterFieldName, StringComparison.OrdinalIgnoreCase));

        public int Count => lista.Count;

        public IEnumerator GetEnumerator() => lista.GetEnumerator();

        internal void Fijar(string nombre, object valor)
        {
            ParameterField campo = this[nombre];
            if (campo == null)
            {
                campo = new ParameterField(nombre);
                lista.Add(campo);
            }
            campo.CurrentValue = valor;
        }

        internal void Limpiar() => lista.Clear();
    }

    /// <summary>Passed to ICachedReport.GetCustomizedCacheKey; carries nothing here.</summary>
    public class RequestContext
    {
    }
}
