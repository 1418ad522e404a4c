' Stand-in for the Windows Forms chart control (System.Windows.Forms.DataVisualization.Charting; Mono's is a skeleton):
' the types and members that 026's chart window calls. The chart keeps what the program sets (areas, legends, series
' with their points, titles) and paints it plainly: the titles, then each series as bars (pie slices for Pie) with the
' points' labels and, where asked, their values.
Option Strict On

Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Windows.Forms

Namespace System.Windows.Forms.DataVisualization.Charting

    Public Enum SeriesChartType
        Line = 3
        Bar = 7
        StackedBar = 8
        StackedBar100 = 9
        Column = 10
        StackedColumn = 11
        StackedColumn100 = 12
        Area = 13
        Pie = 17
        Polar = 26
    End Enum

    Public Enum IntervalAutoMode
        FixedCount = 0
        VariableCount = 1
    End Enum

    Public Enum ChartImageFormat
        Jpeg = 0
    End Enum

    Public MustInherit Class ChartNamedElement
        Public Property Name As String = ""
    End Class

    ''' <summary>Elements of a chart, also reached by name.</summary>
    Public Class ChartNamedElementCollection(Of T As ChartNamedElement)
        Inherits Collection(Of T)

        Default Public Overloads ReadOnly Property Item(name As String) As T
            Get
                For Each elemento In Me
                    If elemento.Name = name Then Return elemento
                Next
                Throw New ArgumentException("No element named '" & name & "'.")
            End Get
        End Property
    End Class

    Public Class Grid
        Public Property Enabled As Boolean = True
    End Class

    ''' <summary>
    ''' Interval, IntervalAutoMode and MajorGrid are only kept in this stub. The painting never
    ''' reads them, while the real chart uses them to space the axis labels and draw the grid.
    ''' </summary>
    Public Class Axis
        Public Property Interval As Double
        Public Property IntervalAutoMode As IntervalAutoMode
        Public ReadOnly Property MajorGrid As New Grid
    End Class

    Public Class ChartArea3DStyle
        Public Property Enable3D As Boolean
    End Class

    Public Class ChartArea
        Inherits ChartNamedElement
        Public ReadOnly Property AxisX As New Axis
        Public ReadOnly Property AxisY As New Axis
        Public ReadOnly Property Area3DStyle As New ChartArea3DStyle
    End Class

    Public Class ChartAreaCollection
        Inherits ChartNamedElementCollection(Of ChartArea)

        Public Overloads Function Add(name As String) As ChartArea
            Dim area As New ChartArea With {.Name = name}
            Add(area)
            Return area
        End Function
    End Class

    Public Class Legend
        Inherits ChartNamedElement
        Public Property Enabled As Boolean = True
    End Class

    Public Class Title
        Inherits ChartNamedElement
        Public Property Text As String = ""
    End Class

    Public Class TitleCollection
        Inherits ChartNamedElementCollection(Of Title)

        ''' <summary>A title showing the text given.</summary>
        Public Overloads Function Add(text As String) As Title
            Dim titulo As New Title With {.Name = text, .Text = text}
            Add(titulo)
            Return titulo
        End Function
    End Class

    Public Class DataPoint
        Public Property XValue As Double
        Public Property YValues As Double() = {0}
        Public Property AxisLabel As String = ""
        Public Property IsValueShownAsLabel As Boolean
    End Class

    Public Class DataPointCollection
        Inherits Collection(Of DataPoint)

        ''' <summary>A point of the values given; a text X value is the point's axis label.</summary>
        Public Function AddXY(xValue As Object, ParamArray yValue As Object()) As Integer
            Dim ponto As New DataPoint With {.YValues = Array.ConvertAll(yValue, Function(v) Convert.ToDouble(v))}
            If TypeOf xValue Is String Then ponto.AxisLabel = CStr(xValue) Else ponto.XValue = Convert.ToDouble(xValue)
            Add(ponto)
            Return Count - 1
        End Function
    End Class

    Public Class Series
        Inherits ChartNamedElement

        Public Sub New()
        End Sub

        Public Sub New(name As String)
            Me.Name = name
        End Sub

        Public Property ChartType As SeriesChartType = SeriesChartType.Column
        Public Property ChartArea As String = ""
        Public Property Legend As String = ""
        Public Property LegendText As String = ""
        Public Property IsVisibleInLegend As Boolean = True
        Public ReadOnly Property Points As New DataPointCollection
    End Class

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Public ReadOnly Property ChartAreas As New ChartAreaCollection
        Public ReadOnly Property Legends As New ChartNamedElementCollection(Of Legend)
        Public ReadOnly Property Series As New ChartNamedElementCollection(Of Series)
        Public ReadOnly Property Titles As New TitleCollection

        Public Sub New()
            DoubleBuffered = True
            ResizeRedraw = True
            BackColor = Color.White
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>The chart as a picture, at the control's size.</summary>
        Public Sub SaveImage(imageStream As Stream, format As ChartImageFormat)
            Using figura As New Bitmap(Math.Max(Width, 1), Math.Max(Height, 1))
                Using g = Graphics.FromImage(figura)
                    Desenha(g, New Rectangle(0, 0, figura.Width, figura.Height))
                End Using
                ' The format argument is not read. This stub always writes JPEG, which is what the
                ' real chart writes for ChartImageFormat.Jpeg.
                figura.Save(imageStream, ImageFormat.Jpeg)
            End Using
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Desenha(e.Graphics, ClientRectangle)
        End Sub

        Private Shared ReadOnly Cores As Color() = {Color.SteelBlue, Color.IndianRed, Color.SeaGreen, Color.Goldenrod, Color.MediumPurple, Color.Gray}

        Private Sub Desenha(g As Graphics, quadro As Rectangle)
            g.Clear(BackColor)
            Dim topo As Integer = quadro.Top + 4
            Using centro As New StringFormat With {.Alignment = StringAlignment.Center}
                For Each titulo In Titles
                    g.DrawString(titulo.Text, Font, Brushes.Black, New RectangleF(quadro.Left, topo, quadro.Width, Font.Height * 2), centro)
                    topo += CInt(g.MeasureString(titulo.Text, Font, quadro.Width).Height) + 4
                Next
                Dim series = Me.Series.Where(Function(s) s.Points.Count > 0).ToList()
                If series.Count = 0 Then Exit Sub
                Dim area As New Rectangle(quadro.Left + 8, topo + Font.Height, quadro.Width - 16, quadro.Bottom - topo - 2 * Font.Height - 12)
                If area.Width < 10 OrElse area.Height < 10 Then Exit Sub

                ' ChartType is read only to tell Pie from the rest. Line, Area, Bar, Polar and the
                ' stacked types all paint here as side-by-side columns, with no legend, axis
                ' scale, 3D or separate chart areas. The real control draws each series in its own
                ' type and area.
                If series(0).ChartType = SeriesChartType.Pie Then
                    ' The first series' points as slices, each with its label and value beside it.
                    Dim pontos = series(0).Points
                    Dim total = pontos.Sum(Function(p) Math.Abs(p.YValues(0)))
                    Dim lado = Math.Min(area.Width \ 2, area.Height)
                    Dim angulo As Single = -90
                    For i = 0 To pontos.Count - 1
                        Dim fatia = If(total = 0, 0, CSng(360 * Math.Abs(pontos(i).YValues(0)) / total))
                        Using pincel As New SolidBrush(Cores(i Mod Cores.Length))
                            g.FillPie(pincel, area.Left, area.Top, lado, lado, angulo, fatia)
                            g.FillRectangle(pincel, area.Left + lado + 10, area.Top + i * (Font.Height + 4), Font.Height, Font.Height)
                        End Using
                        g.DrawString(pontos(i).AxisLabel & ": " & pontos(i).YValues(0).ToString(), Font, Brushes.Black, area.Left + lado + 14 + Font.Height, area.Top + i * (Font.Height + 4))
                        angulo += fatia
                    Next
                Else
                    ' Bars side by side, one group a point, the label under the group and the value over its bar.
                    Dim n = series.Max(Function(s) s.Points.Count)
                    Dim maximo = Math.Max(series.Max(Function(s) s.Points.Max(Function(p) p.YValues(0))), 1.0E-9)
                    Dim grupo = area.Width / n
                    Dim barra = grupo * 0.7 / series.Count
                    g.DrawLine(Pens.Black, area.Left, area.Bottom, area.Right, area.Bottom)
                    For i = 0 To n - 1
                        For j = 0 To series.Count - 1
                            If i >= series(j).Points.Count Then Continue For
                            Dim ponto = series(j).Points(i)
                            Dim altura = CSng(Math.Max(ponto.YValues(0), 0) / maximo * area.Height)
                            Dim x = CSng(area.Left + i * grupo + grupo * 0.15 + j * barra)
                            Using pincel As New SolidBrush(Cores(j Mod Cores.Length))
                                g.FillRectangle(pincel, x, area.Bottom - altura, CSng(barra), altura)
                            End Using
                            If ponto.IsValueShownAsLabel Then
                                g.DrawString(ponto.YValues(0).ToString(), Font, Brushes.Black, New RectangleF(x - 20, area.Bottom - altura - Font.Height - 2, CSng(barra) + 40, Font.Height + 2), centro)
                            End If
                        Next
                        Dim rotulo = series(0).Points(Math.Min(i, series(0).Points.Count - 1)).AxisLabel
                        g.DrawString(rotulo, Font, Brushes.Black, New RectangleF(CSng(area.Left + i * grupo), area.Bottom + 4, CSng(grupo), Font.Height * 2), centro)
                    Next
                End If
            End Using
        End Sub

    End Class

End Namespace
