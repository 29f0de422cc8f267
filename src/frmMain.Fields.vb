' Holds the form's shared state: position arrays and plan and frame data arrays sized by the
' maxAxis, maxFloor, numPlanData and numFrameData bounds, plus view, zoom, selection and change
' flags. The constructor builds the designer controls through InitializeComponent, and Dispose
' releases the components container before disposing the base form.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Dim curPath As String = ""
    Dim curName As String = ""
    ''' <summary>
    ''' VB array bounds are inclusive, so this holds 12 entries, indices 0 to maxAxis.
    ''' </summary>
    Dim xPos(maxAxis) As Integer
    Dim yPos(maxAxis) As Integer
    Dim zPos(maxFloor) As Integer
    ''' <summary>
    ''' The last bound of 1 gives two values for each axis pair, at indices 0 and 1.
    ''' </summary>
    Dim viewPlan(maxAxis, maxAxis, 1) As Integer
    Dim zoomNum As Integer = 4 'Default zoom
    Dim stdFont As Object = New Font("Tahoma", 8)
    Dim viewContents As Object = 0
    Dim isPlanView As Object = True
    Dim curFloor As Object = 0
    Dim curFrame As Object = 0
    Dim curResult As Object = 0
    ''' <summary>
    ''' Starting at -1 puts both indices below the lowest array index of 0.
    ''' </summary>
    Dim xNode As Object = -1, yNode As Object = -1
    Dim plan(maxAxis, maxAxis, numPlanData) As Integer
    Dim frame(maxAxis, maxFloor, numFrameData) As Integer
    Dim calcDone As Object = 0, calcChanged As Object = 0, saveChanged As Object = 0, winStat As Object = 0, opening As Object = 0
    Dim printing As Object = New TPrint
    Dim beamMethod As Object = 0
    Dim prnPageNum2 As Integer = 1

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sitting in Finally, the base Dispose still runs when components.Dispose throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
