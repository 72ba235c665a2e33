Imports ZedGraph

''' <summary>
''' The answers to the current quiz as a bar per choice (Form1.response_select) and a list of the
''' responses. Form1 calls DisplayData on each response while the window is shown.
''' </summary>
Public Class FormQGraph

    Public frmForm1 As Form1

    Public Sub New()
        Common.setLocale()
        InitializeComponent()
        Me.Text = My.Resources.TEXT_RESULT_GRAPH
    End Sub

    Public Sub DisplayData(ByVal count As Integer)
        LabelX_Question.Text = frmForm1.QGraph_question
        LabelX1.Text = CStr(count)
        FormHistory.ListResponses(frmForm1, ListViewEx1)

        ' n is limited by both the number of choices and the last index of response_select, whose
        ' index 0 is not plotted; ans_count 4 with a 7-element array gives n = 4 and bars 1 to 4.
        Dim n As Integer = Math.Min(frmForm1.ans_count, frmForm1.response_select.Length - 1)
        ' Math.Max keeps at least one label slot when n is 0.
        Dim labels(Math.Max(n, 1) - 1) As String
        Dim list As New PointPairList()
        For k As Integer = 1 To n
            labels(k - 1) = FormHistory.choiceTitle(frmForm1, k)
            list.Add(k, frmForm1.response_select(k))
        Next
        Dim pane As GraphPane = ZedGraphControl1.GraphPane
        ' Clearing the curves first stops repeated calls from stacking bars on top of each other.
        pane.CurveList.Clear()
        pane.Title.IsVisible = False
        pane.Legend.IsVisible = False
        pane.XAxis.Title.IsVisible = False
        pane.YAxis.Title.IsVisible = False
        pane.AddBar("", list, Color.SteelBlue)
        pane.XAxis.Type = AxisType.Text
        pane.XAxis.Scale.TextLabels = labels
        pane.YAxis.Scale.Min = 0
        ' The step is count/10 rounded up, with a minimum of 1: 25 responses give a step of 3,
        ' about ten grid lines.
        pane.YAxis.Scale.MajorStep = Math.Max(1, Math.Ceiling(count / 10))
        pane.YAxis.Scale.MinorStep = pane.YAxis.Scale.MajorStep
        ' AxisChange recomputes the scales for the new data, and Invalidate then repaints the
        ' control.
        ZedGraphControl1.AxisChange()
        ZedGraphControl1.Invalidate()
    End Sub

    ''' <summary>
    ''' Handling both Shown and Activated redraws the graph whenever the window regains focus.
    ''' </summary>
    Private Sub FormQGraph_Shown(sender As Object, e As EventArgs) Handles Me.Shown, Me.Activated
        DisplayData(frmForm1.response_count)
    End Sub

    Private Sub FormQGraph_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        frmForm1.QGraph_init_flag = 0
    End Sub
End Class
