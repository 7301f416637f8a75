// Stand-in for dotnetCHARTING.WinForms (not served): only the members Lifespan calls. These are
// the settings objects the callers fill in; ChartControl.cs draws them with System.Drawing.
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.IO;
using System.Linq;

namespace dotnetCHARTING.WinForms
{
    public enum ChartType { Combo, ComboHorizontal, Pie, BarVert3d, BarHoriz3d }
    public enum SeriesType { Bar, Line, Column }
    public enum Scale { Normal, Range, Stacked }
    public enum Palette { None, Autumn }
    public enum BoxCorner { Square, Cut, Round }
    public enum LegendBoxPosition { Top, Bottom, Left, Right }
    public enum TitleBoxPosition { Inside, Center, Full, Top }
    public enum GaugeLabelMode { Default }
    public enum GaugeNeedleType { One }
    public enum ShadingEffectMode { Two, Effect4 }
    public enum HatchStylePalette { None, Default, One, Percent50, Solid }
    public enum Orientation { Auto, Top, Bottom, Left, Right }

    public class Line
    {
        public Color Color { get; set; } = Color.Gray;
        public int Length { get; set; }
        public int Width { get; set; } = 1;
        public DashStyle DashStyle { get; set; }
    }

    public class Label
    {
        public Label() { }
        public Label(string text, Font font) { Text = text; Font = font; }
        public Label(string text, Font font, Color color) : this(text, font) { Color = color; }
        public string Text { get; set; }
        public Font Font { get; set; }
        public Color Color { get; set; } = Color.Black;
        public StringAlignment Alignment { get; set; }
    }

    /// <summary>A fill: one colour, or a gradient from Color to SecondColor at an angle.</summary>
    public class Background
    {
        public Background() { }
        public Background(Color color, Color secondColor, double angle) { Color = color; SecondColor = secondColor; Angle = angle; }
        public Color Color { get; set; }
        internal Color SecondColor;
        internal double Angle;
    }

    public class LegendEntry
    {
        public Line DividerLine { get; } = new Line();
        public string Name { get; set; }
        public int SortOrder { get; set; }
        public string Value { get; set; }
        public bool Visible { get; set; } = true;
    }

    public class Box
    {
        public Background Background { get; set; } = new Background();
        public Background HeaderBackground { get; set; } = new Background();
        public BoxCorner CornerTopLeft { get; set; }
        public BoxCorner CornerTopRight { get; set; }
        public BoxCorner CornerBottomRight { get; set; }
        public BoxCorner DefaultCorner { get; set; }
        public Line InteriorLine { get; } = new Line();
        public Line Line { get; } = new Line();
        public int Padding { get; set; }
        public bool Visible { get; set; } = true;
        public Label Label { get; set; } = new Label();
        public Label HeaderLabel { get; set; }
    }

    public class LegendBox : Box
    {
        public LegendBoxPosition Position { get; set; }
        public LegendEntry DefaultEntry { get; } = new LegendEntry();
        public LegendEntry HeaderEntry { get; } = new LegendEntry();
        public string Template { get; set; }
    }

    public class TitleBox : Box
    {
        public TitleBoxPosition Position { get; set; }
    }

    public class Annotation : Box
    {
        public bool DynamicSize { get; set; }
        public Orientation Orientation { get; set; }
    }

    public class SmartLabel
    {
        public Point AbsolutePosition { get; set; }
        public Color Color { get; set; }
    }

    public class SubValue
    {
        public Line Line { get; } = new Line();
    }

    public class Element
    {
        public Element() { }
        public Element(string name) { Name = name; }
        public string Name { get; set; }
        public double YValue { get; set; }
        public Color Color { get; set; }
        public HatchStyle HatchStyle { get; set; }
        public Color HatchColor { get; set; }
        /// <summary>0 (opaque) to 100 (invisible).</summary>
        public int Transparency { get; set; }
        public Annotation Annotation { get; set; }
        public LegendEntry LegendEntry { get; } = new LegendEntry();
        public SmartLabel SmartLabel { get; } = new SmartLabel();
        public SubValue DefaultSubValue { get; } = new SubValue();
    }

    public class ElementCollection : List<Element> { }

    public class Series
    {
        public Series() { }
        public Series(string name) { Name = name; }
        public string Name { get; set; }
        public ElementCollection Elements { get; } = new ElementCollection();
        public Element DefaultElement { get; } = new Element();
        public SeriesType Type { get; set; }
        /// <summary>A DataTable whose rows become elements, with columns named by DataFields ("xAxis=A,yAxis=B").</summary>
        public object Data { get; set; }
        public string DataFields { get; set; }

        internal IEnumerable<Element> AllElements()
        {
            var table = Data as DataTable;
            if (table == null || string.IsNullOrEmpty(DataFields)) return Elements;
            var map = DataFields.Split(',').Select(p => p.Split('=')).Where(p => p.Length == 2).ToDictionary(p => p[0].Trim(), p => p[1].Trim(), StringComparer.OrdinalIgnoreCase);
            string x, y;
            map.TryGetValue("xAxis", out x); map.TryGetValue("yAxis", out y);
            return Elements.Concat(table.Rows.Cast<DataRow>().Select(r => new Element(x == null ? null : Convert.ToString(r[x])) { YValue = y == null || r[y] is DBNull ? 0 : Convert.ToDouble(r[y]) }));
        }
    }

    public class SeriesCollection : List<Series>
    {
        public void Add(SeriesCollection series) { AddRange(series); }
    }

    public class Tick
    {
        public Line GridLine { get; } = new Line();
        public Line Line { get; } = new Line();
    }

    public class TimeIntervalAdvanced
    {
        public DateTime Start { get; set; }
    }

    public class ScaleRange
    {
        public object ValueHigh { get; set; }
        public object ValueLow { get; set; }
    }

    public class AxisMarker
    {
        public bool BringToFront { get; set; }
        public Label Label { get; } = new Label();
        public LegendEntry LegendEntry { get; } = new LegendEntry();
        public Line Line { get; } = new Line();
        public object Value { get; set; }
    }

    public class Axis
    {
        internal ChartArea Area;
        public Tick DefaultTick { get; } = new Tick();
        public Tick ZeroTick { get; } = new Tick();
        public GaugeLabelMode GaugeLabelMode { get; set; }
        public GaugeNeedleType GaugeNeedleType { get; set; }
        public TimeIntervalAdvanced MinorTimeIntervalAdvanced { get; } = new TimeIntervalAdvanced();
        public TimeIntervalAdvanced TimeIntervalAdvanced { get; } = new TimeIntervalAdvanced();
        public Line ScaleBreakLine { get; } = new Line();
        public Label Label { get; } = new Label();
        public Scale Scale { get; set; }
        public ScaleRange ScaleRange { get; } = new ScaleRange();
        public List<AxisMarker> Markers { get; } = new List<AxisMarker>();
        public object Maximum { get; set; }

        /// <summary>The value-axis value at pixel position "x,y" of the last drawing; throws before the chart is drawn.</summary>
        public object GetValueAtY(string position)
        {
            int y = int.Parse(position.Split(',')[1].Trim());
            RectangleF plot = Area.Plot;
            if (plot.Height <= 0) throw new InvalidOperationException("The chart has not been drawn.");
            return Area.ScaleMax - (y - plot.Top) / plot.Height * (Area.ScaleMax - Area.ScaleMin);
        }
    }

    public class ChartArea
    {
        public ChartArea() { XAxis = new Axis { Area = this }; YAxis = new Axis { Area = this }; }
        public ChartArea(Series series) : this() { SeriesCollection.Add(series); }
        public ChartArea(SeriesCollection series) : this() { SeriesCollection.AddRange(series); }

        public Background Background { get; set; } = new Background();
        public BoxCorner CornerTopLeft { get; set; }
        public Element DefaultElement { get; } = new Element();
        public Line InteriorLine { get; } = new Line();
        public Line Line { get; } = new Line();
        public Label Label { get; } = new Label();
        public LegendBox LegendBox { get; } = new LegendBox();
        public TitleBox TitleBox { get; } = new TitleBox();
        public int Padding { get; set; }
        public DateTime StartDateOfYear { get; set; }
        public string Title { get; set; }
        public Axis XAxis { get; }
        public Axis YAxis { get; }
        public SeriesCollection SeriesCollection { get; } = new SeriesCollection();

        /// <summary>Plot rectangle and value-axis range of the last drawing.</summary>
        internal RectangleF Plot;
        internal double ScaleMin, ScaleMax;

        /// <summary>Forgets the colours set on the area and its elements.</summary>
        public void ClearColors()
        {
            Background = new Background();
            DefaultElement.Color = Color.Empty;
            foreach (var e in SeriesCollection.SelectMany(s => s.Elements)) e.Color = Color.Empty;
        }

        /// <summary>The corners of the plot area in pixels, as last drawn (all zero before).</summary>
        public Point[] GetCoordinates()
        {
            var r = Plot;
            return new[] { new Point((int)r.Left, (int)r.Top), new Point((int)r.Right, (int)r.Top), new Point((int)r.Right, (int)r.Bottom), new Point((int)r.Left, (int)r.Bottom) };
        }
    }

    public class HitTestInfo
    {
        public object Object { get; internal set; }
    }

    public class FileManager
    {
        internal Chart Owner;
        public string FileName { get; set; }

        /// <summary>Saves the image as PNG to TempDirectory\FileName.png and returns that path.</summary>
        public string SaveImage(Image image)
        {
            string dir = Owner.TempDirectory;
            Directory.CreateDirectory(dir);
            string path = Path.Combine(dir, (FileName ?? DateTime.Now.Ticks.ToString()) + ".png");
            image.Save(path, System.Drawing.Imaging.ImageFormat.Png);
            return path;
        }
    }
}
