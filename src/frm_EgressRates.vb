Imports System.Math

''' <summary>
''' Draws the exit flow rates and the walking speeds they give (flow / density) against density,
''' from the values on the Egress tab of its frm_Options.
''' </summary>
Public Class frm_EgressRates

    Private OptionsForm As frm_Options

    Public Sub New(ByVal OptionsForm_ As frm_Options)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.OptionsForm = OptionsForm_
    End Sub

    Private Sub frm_EgressRates_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Panes() As ZedGraph.GraphPane = {New ZedGraph.GraphPane(), New ZedGraph.GraphPane()}
        With OptionsForm
            Dim SD() As Single = {Val(.txt_SD_Mod.Text), Val(.txt_SD_Opt.Text), Val(.txt_SD_Cru.Text)}
            Dim CD() As Single = {Val(.txt_CD_Mod.Text), Val(.txt_CD_Opt.Text), Val(.txt_CD_Cru.Text)}
            Dim DD() As Single = {Val(.txt_DD_Mod.Text), Val(.txt_DD_Opt.Text), Val(.txt_DD_Cru.Text)}
            Dim SF() As Single = {Val(.txt_SF_Mod.Text), Val(.txt_SF_Opt.Text), Val(.txt_SF_Cru.Text)}
            Dim UpF As Single = Val(.txt_StairUpFactor.Text)
            ' The densities run a quarter past the highest crush density.
            Dim MaxDensity As Single = Max(SD(2), Max(CD(2), DD(2))) * 1.25

            For Each Pane In Panes
                Dim WalkingSpeed As Boolean = Pane Is Panes(1)
                AddRate(Pane, WalkingSpeed, "Stair", Color.Red, SD, SF, MaxDensity)
                AddRate(Pane, WalkingSpeed, "Stair (up)", Color.Orange, SD, New Single() {SF(0) * UpF, SF(1) * UpF, SF(2) * UpF}, MaxDensity)
                AddRate(Pane, WalkingSpeed, "Corridor", Color.Green, CD, New Single() {Val(.txt_CF_Mod.Text), Val(.txt_CF_Opt.Text), Val(.txt_CF_Cru.Text)}, MaxDensity)
                AddRate(Pane, WalkingSpeed, "Doorway", Color.Blue, DD, New Single() {Val(.txt_DF_Mod.Text), Val(.txt_DF_Opt.Text), Val(.txt_DF_Cru.Text)}, MaxDensity)
                Pane.XAxis.Title.Text = "Density (p/m2)"
                Pane.XAxis.Scale.Min = 0
                Pane.YAxis.Scale.Min = 0
            Next
        End With
        Panes(0).Title.Text = "Exit flow rates"
        Panes(0).YAxis.Title.Text = "Flow rate (p/m/s)"
        Panes(1).Title.Text = "Walking speed"
        Panes(1).YAxis.Title.Text = "Walking speed (m/s)"

        With graph_Rates.MasterPane
            .PaneList.Clear()
            .Add(Panes(0))
            .Add(Panes(1))
            Using g As Graphics = graph_Rates.CreateGraphics()
                .SetLayout(g, ZedGraph.PaneLayout.SingleRow)
                .AxisChange(g)
            End Using
        End With
    End Sub

    ''' <summary>
    ''' One curve from 0 to MaxDensity in 100 steps. Walking speeds start at the moderate density,
    ''' below which the flow rate stays at its moderate value.
    ''' </summary>
    Private Sub AddRate(ByVal Pane As ZedGraph.GraphPane, ByVal WalkingSpeed As Boolean, ByVal Name As String, ByVal Colour As Color,
                        ByVal D() As Single, ByVal F() As Single, ByVal MaxDensity As Single)
        Dim Points As New ZedGraph.PointPairList
        Dim Density As Single
        For i As Integer = 0 To 100
            Density = i * MaxDensity / 100
            If Not WalkingSpeed Then
                Points.Add(Density, FlowRate(Density, D, F))
            ElseIf Density >= D(0) And Density > 0 Then
                Points.Add(Density, FlowRate(Density, D, F) / Density)
            End If
        Next
        Pane.AddCurve(Name, Points, Colour, ZedGraph.SymbolType.None)
    End Sub

    ''' <summary>
    ''' The flow rate (p/m/s) at a density, by the curve that Exits.e_MovePeopleThroughExit uses
    ''' (D and F hold the moderate, optimum and crush densities and flow rates).
    ''' </summary>
    Private Function FlowRate(ByVal Density As Single, ByVal D() As Single, ByVal F() As Single) As Single
        Dim SlopeFactor As Single = OptionsForm.Options.Egress.SlopeFactor
        Select Case Density
            Case Is <= D(0)
                Return F(0)
            Case D(0) To D(1)
                Return F(0) + (F(1) - F(0)) * (Sin((Density - D(0)) / (D(1) - D(0)) * PI / 2) ^ SlopeFactor)
            Case D(1) To D(2)
                Return F(2) + (F(1) - F(2)) * (Sin((Density - D(2)) / (D(1) - D(2)) * PI / 2) ^ SlopeFactor)
            Case Else
                Return F(2)
        End Select
    End Function
End Class
