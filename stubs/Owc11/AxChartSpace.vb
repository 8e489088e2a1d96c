' Stands in for the Office Web Components 11 chart control (AxMicrosoft.Office.Interop.Owc11.AxChartSpace):
' a control holding a ZedGraph control that does the drawing.
Namespace AxMicrosoft.Office.Interop.Owc11
    Public Class AxChartSpace
        Inherits System.Windows.Forms.UserControl

        Public ReadOnly Graph As New ZedGraph.ZedGraphControl
        Public ReadOnly Charts As Microsoft.Office.Interop.Owc11.ChCharts
        Public ReadOnly Constants As New Microsoft.Office.Interop.Owc11.ChartConstants

        Public Sub New()
            Charts = New Microsoft.Office.Interop.Owc11.ChCharts(Me)
            Graph.Dock = System.Windows.Forms.DockStyle.Fill
            Controls.Add(Graph)
            Clear()
        End Sub

        ''' <summary>Removes every chart, series and title.</summary>
        Public Sub Clear()
            Charts.Clear()
            Graph.GraphPane = New ZedGraph.GraphPane(Graph.GraphPane.Rect, "", "", "")
            Graph.GraphPane.Title.IsVisible = False
            Graph.GraphPane.Legend.IsVisible = False
            Redraw()
        End Sub

        Public Sub Redraw()
            Graph.GraphPane.AxisChange()
            Graph.Invalidate()
        End Sub
    End Class
End Namespace
