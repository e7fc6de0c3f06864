// Stand-in for SAP Crystal Reports' CrystalDecisions.Windows.Forms (CrystalReportViewer,
// PageView), part of the plain CrystalDecisions stand-in assembly (see Engine.cs). The viewer is
// a plain Control holding a PageView whose first child is a TabControl; its one page shows the
// report as the text listing the PDF export writes (no layout). Designer properties are kept.
using System.Collections.Generic;
using System.Windows.Forms;
using CrystalDecisions.CrystalReports.Engine;

namespace CrystalDecisions.Windows.Forms
{
    public class CrystalReportViewer : Control
    {
        private readonly PageView pagina = new PageView();
        private object fuente;

        public CrystalReportViewer()
        {
            pagina.Dock = DockStyle.Fill;
            Controls.Add(pagina);
        }

        /// <summary>The report shown: a ReportDocument (or a generated report class).</summary>
        public object ReportSource
        {
            get => fuente;
            set
            {
                fuente = value;
                Mostrar();
            }
        }

        public int ActiveViewIndex { get; set; } = -1;

        public BorderStyle BorderStyle { get; set; }

        public bool DisplayGroupTree { get; set; } = true;

        public bool ShowCloseButton { get; set; } = true;

        public bool ShowGroupTreeButton { get; set; } = true;

        public bool ShowRefreshButton { get; set; } = true;

        public string SelectionFormula { get; set; } = "";

        public string ViewTimeSelectionFormula { get; set; } = "";

        /// <summary>Zoom level last asked for (1 = page width, 2 = whole page, else a percentage).</summary>
        public int ZoomLevel { get; private set; } = 100;

        public void Zoom(int zoomLevel)
        {
            ZoomLevel = zoomLevel;
        }

        /// <summary>Shows the report again with its current data and parameters.</summary>
        public override void Refresh()
        {
            Mostrar();
            base.Refresh();
        }

        private void Mostrar()
        {
            var reporte = fuente as ReportDocument;
            List<string> lineas = reporte != null && reporte.Cargado ? reporte.Lineas(null) : new List<string>();
            pagina.Texto.Lines = lineas.ToArray();
        }
    }

    /// <summary>The viewer's page area: its first child is a TabControl with the report page.</summary>
    public class PageView : Control
    {
        internal readonly TextBox Texto = new TextBox
        {
            Multiline = true,
            ReadOnly = true,
            WordWrap = false,
            ScrollBars = ScrollBars.Both,
            Dock = DockStyle.Fill
        };

        public PageView()
        {
            var pestanas = new TabControl { Dock = DockStyle.Fill };
            var pagina = new TabPage("Reporte");
            pagina.Controls.Add(Texto);
            pestanas.TabPages.Add(pagina);
            Controls.Add(pestanas);
        }
    }
}
