' Hosts the graph picture box: it shows the mouse position in graph units, draws a rubber-band
' rectangle while the left button is dragged, and pans the graph with two scroll bars. All graph
' state lives in shared members of Form1, which these handlers read and update: limits, units per
' pixel, zoom corners, cached samples and drawing routines. A finished drag only records its
' corners and sets Form1.ZoomRequest. Scrolling rewrites the limit text boxes of the settings
' window, copies them into Form1's limits and redraws. Load must run before MouseMove, because it
' creates the Graphics the coordinate label is drawn with.
Option Explicit On 
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D

Public Class FormStudio

    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Graphics for the zoom rectangle, recreated on each MouseDown; it exists whenever MouseMove
    ''' draws with it, because that branch needs MouseGiù, which only a left press sets.
    ''' </summary>
    Private ZoomWindow As Graphics
    ''' <summary>
    ''' Graphics for the coordinate label, created once in Load; text drawn through it is not part
    ''' of the picture and is erased by any repaint.
    ''' </summary>
    Private CoordWindow As Graphics
    Private drawFont As New Font("Times New Roman", 9)
    Private drawBrush As New SolidBrush(Color.Blue)

    ''' <summary>
    ''' Background colour read in Load; it is painted behind the coordinate label so the old text is
    ''' covered before the new one is drawn.
    ''' </summary>
    Public Shared colore As Color
    ''' <summary>
    ''' Horizontal bar value saved on hover; ThumbPosition measures its shift from it, and the bar
    ''' is put back to it at either end.
    ''' </summary>
    Private pos As Integer
    ''' <summary>
    ''' Vertical counterpart of pos, used the same way by VScrollBarFunz_Scroll.
    ''' </summary>
    Private Ypos As Integer

    Private Sub PictureGrafico_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureGrafico.MouseMove
        Dim coord As String
        ' Pixel to graph units: each pixel is |Xrisol| units from XlimMin. With XlimMin = -5 and
        ' Xrisol = 0.01, e.X = 250 gives -2.5.
        Dim xx As Double = (e.X * System.Math.Abs(Form1.Xrisol)) + Form1.XlimMin
        ' Y is negated because pixel rows grow downward while graph Y grows upward, so row 0 is
        ' YlimMax.
        Dim yy As Double = (-e.Y * Math.Abs(Form1.Yrisol)) + Form1.YlimMax

        ' Each value is formatted with the pattern risoluzione returns for that axis's resolution.
        coord = "(x | y) =  (" & Format(xx, Form1.risoluzione(Form1.Xrisol)) & _
                                " | " & Format(yy, Form1.risoluzione(Form1.Yrisol)) & ")"
    
        drawBrush.Color = colore
        CoordWindow.FillRectangle(drawBrush, 8, 18, 280, 18)

        drawBrush.Color = Color.Blue
        CoordWindow.DrawString(coord, drawFont, drawBrush, 8, 18)

        ' While dragging, the previous rectangle is redrawn in white dash-dot, the moving corner
        ' is updated, and the new rectangle is drawn in black.
        If Form1.MouseGiù = True Then
            Form1.MouseMosso = True
            Form1.RectPen.DashStyle = Drawing2D.DashStyle.DashDot
            Form1.RectPen.Color = Color.White
            ' Width and height are absolute differences and the origin is the smaller corner, so
            ' the rectangle stays valid whichever way the drag goes.
            Form1.ZoomRect.Height = Math.Abs(Form1.ZoomXY(1) - Form1.ZoomX1Y1(1))
            Form1.ZoomRect.Width = Math.Abs(Form1.ZoomXY(0) - Form1.ZoomX1Y1(0))
            Form1.ZoomRect.X = Math.Min(Form1.ZoomXY(0), Form1.ZoomX1Y1(0))
            Form1.ZoomRect.Y = Math.Min(Form1.ZoomXY(1), Form1.ZoomX1Y1(1))
            ZoomWindow.DrawRectangle(Form1.RectPen, Form1.ZoomRect)
            ' ZoomX1Y1 holds the moving corner and ZoomXY the anchor set on MouseDown.
            Form1.ZoomX1Y1(0) = CShort(e.X)
            Form1.ZoomX1Y1(1) = CShort(e.Y)
            Form1.ZoomRect.Height = Math.Abs(Form1.ZoomXY(1) - Form1.ZoomX1Y1(1))
            Form1.ZoomRect.Width = Math.Abs(Form1.ZoomXY(0) - Form1.ZoomX1Y1(0))
            Form1.ZoomRect.X = Math.Min(Form1.ZoomXY(0), Form1.ZoomX1Y1(0))
            Form1.ZoomRect.Y = Math.Min(Form1.ZoomXY(1), Form1.ZoomX1Y1(1))
            Form1.RectPen.Color = Color.Black
            ' Refresh repaints the picture synchronously, clearing the earlier rectangle and label
            ' before the new rectangle is drawn on top.
            Me.PictureGrafico.Refresh()
            ZoomWindow.DrawRectangle(Form1.RectPen, Form1.ZoomRect)
        End If
    End Sub

    ''' <summary>
    ''' Only the left button starts a drag, but any button records the anchor and replaces
    ''' ZoomWindow.
    ''' </summary>
    Private Sub PictureGrafico_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureGrafico.MouseDown
        If e.Button = MouseButtons.Left Then Form1.MouseGiù = True
        Form1.ZoomXY(0) = CShort(e.X)
        Form1.ZoomXY(1) = CShort(e.Y)

        ' A new Graphics is created on each press, tied to the picture's current state; the one of
        ' the previous press is released first.
        If Not ZoomWindow Is Nothing Then ZoomWindow.Dispose()
        ZoomWindow = Me.PictureGrafico.CreateGraphics()

    End Sub

    ''' <summary>
    ''' MouseGiù is cleared on every release. Only a drag that moved stores the final corner and
    ''' raises ZoomRequest.
    ''' </summary>
    Private Sub PictureGrafico_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureGrafico.MouseUp
        Form1.MouseGiù = False
        If Form1.MouseMosso = True Then

            Form1.RectPen.DashStyle = Drawing2D.DashStyle.Solid
            Form1.RectPen.Color = Color.White
            Form1.ZoomRect.Height = Math.Abs(Form1.ZoomXY(1) - Form1.ZoomX1Y1(1))
            Form1.ZoomRect.Width = Math.Abs(Form1.ZoomXY(0) - Form1.ZoomX1Y1(0))
            ' Unlike MouseMove, the origin here is the anchor corner rather than the smaller of
            ' the two corners.
            Form1.ZoomRect.X = Form1.ZoomXY(0)
            Form1.ZoomRect.Y = Form1.ZoomXY(1)
            Form1.ZoomX1Y1(0) = CShort(e.X)
            Form1.ZoomX1Y1(1) = CShort(e.Y)

            Form1.ZoomRequest = True
        End If
        ' MouseMosso is reset so the next press starts as a plain click.
        Form1.MouseMosso = False
    End Sub

    ''' <summary>
    ''' WinForms raises Click before MouseUp, so MouseMosso still shows whether this press dragged;
    ''' a plain click repaints and wipes the drawn label.
    ''' </summary>
    Private Sub PictureGrafico_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureGrafico.Click
        If Form1.MouseMosso = False Then Me.PictureGrafico.Refresh()
    End Sub

    ''' <summary>
    ''' Opens the settings window modally, owned by this form.
    ''' </summary>
    Private Sub PictureGrafico_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureGrafico.DoubleClick

        Form1.FinestraDatiGrafico.Text = "Impostazioni grafico"
        Form1.FinestraDatiGrafico.ShowDialog(Me)

    End Sub

    ''' <summary>
    ''' Each paint copies the picture size into Form1, keeping Form1's pixel dimensions in step with
    ''' the control.
    ''' </summary>
    Private Sub PictureGrafico_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureGrafico.Paint
        Form1.altezza = Me.PictureGrafico.Height
        Form1.larghezza = Me.PictureGrafico.Width
    End Sub

    Private Sub FormStudio_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.CoordWindow = Me.PictureGrafico.CreateGraphics()
        colore = Form1.FinestraDatiGrafico.SfondoGrafico.BackColor
        ' Each bar runs from minus to plus half the picture size in pixels, starting centred at 0,
        ' so one bar unit is one pixel of pan.
        Me.HScrollBarFunz.Minimum = CInt((-Me.PictureGrafico.Width) / 2)
        Me.HScrollBarFunz.Maximum = CInt((Me.PictureGrafico.Width) / 2)
        Me.VScrollBarFunz.Minimum = CInt((-Me.PictureGrafico.Height) / 2)
        Me.VScrollBarFunz.Maximum = CInt((Me.PictureGrafico.Height) / 2)
        Me.HScrollBarFunz.Value = 0
        Me.VScrollBarFunz.Value = 0
    End Sub

    Private Sub OnScroll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OnScroll.Click
        Me.HScrollBarFunz.Visible = True
        Me.VScrollBarFunz.Visible = True
    End Sub

    Private Sub OffScroll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OffScroll.Click
        Me.HScrollBarFunz.Visible = False
        Me.VScrollBarFunz.Visible = False
    End Sub

    ''' <summary>
    ''' A step of val pixels shifts both X limits by val * Xrisol. With SmallChange 1 and Xrisol
    ''' 0.01, Xmin "-5" becomes -4.99.
    ''' </summary>
    Private Sub HScrollBarFunz_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBarFunz.Scroll
        Dim val As Integer

        ' At either end of the bar nothing is shifted, and the thumb is put back to the value
        ' saved on hover. The right end is Maximum - LargeChange + 1, the highest Value the bar takes.
        If HScrollBarFunz.Value > HScrollBarFunz.Minimum And HScrollBarFunz.Value < HScrollBarFunz.Maximum - HScrollBarFunz.LargeChange + 1 Then

            Select Case e.Type
                Case ScrollEventType.SmallIncrement
                    val = Me.HScrollBarFunz.SmallChange
                    ' Text + Double is numeric addition here: the text is read as a number, the
                    ' shift is added, and the sum is stored back as text.
                    Form1.FinestraDatiGrafico.Xmin.Text = Form1.FinestraDatiGrafico.Xmin.Text + (val * Form1.Xrisol)
                    Form1.FinestraDatiGrafico.Xmax.Text = Form1.FinestraDatiGrafico.Xmax.Text + (val * Form1.Xrisol)
                Case ScrollEventType.LargeIncrement
                    val = Me.HScrollBarFunz.LargeChange
                    Form1.FinestraDatiGrafico.Xmin.Text = Form1.FinestraDatiGrafico.Xmin.Text + (val * Form1.Xrisol)
                    Form1.FinestraDatiGrafico.Xmax.Text = Form1.FinestraDatiGrafico.Xmax.Text + (val * Form1.Xrisol)
                Case ScrollEventType.SmallDecrement
                    val = -Me.HScrollBarFunz.SmallChange
                    Form1.FinestraDatiGrafico.Xmin.Text = Form1.FinestraDatiGrafico.Xmin.Text + (val * Form1.Xrisol)
                    Form1.FinestraDatiGrafico.Xmax.Text = Form1.FinestraDatiGrafico.Xmax.Text + (val * Form1.Xrisol)
                Case ScrollEventType.LargeDecrement
                    val = -Me.HScrollBarFunz.LargeChange
                    Form1.FinestraDatiGrafico.Xmin.Text = Form1.FinestraDatiGrafico.Xmin.Text + (val * Form1.Xrisol)
                    Form1.FinestraDatiGrafico.Xmax.Text = Form1.FinestraDatiGrafico.Xmax.Text + (val * Form1.Xrisol)
                ' A thumb drop shifts by the distance from the value saved on hover. Tracking and
                ' EndScroll events are ignored, so a drag pans once, on release.
                Case ScrollEventType.ThumbPosition
                    If pos = Me.HScrollBarFunz.Value Then Exit Sub
                    val = Me.HScrollBarFunz.Value - pos
                    Form1.FinestraDatiGrafico.Xmin.Text = Form1.FinestraDatiGrafico.Xmin.Text + (val * Form1.Xrisol)
                    Form1.FinestraDatiGrafico.Xmax.Text = Form1.FinestraDatiGrafico.Xmax.Text + (val * Form1.Xrisol)
                Case ScrollEventType.ThumbTrack
                    Exit Sub
                Case ScrollEventType.EndScroll
                    Exit Sub
            End Select

            ' A zero-width range stops the handler before the limits are changed or anything is
            ' redrawn.
            If Math.Abs(CDbl(Form1.FinestraDatiGrafico.Xmax.Text) - CDbl(Form1.FinestraDatiGrafico.Xmin.Text)) = 0 Then Exit Sub

            Form1.XlimMin = CDbl(Form1.FinestraDatiGrafico.Xmin.Text)
            Form1.XlimMax = CDbl(Form1.FinestraDatiGrafico.Xmax.Text)

            ' Parametric curves are redrawn in full. Ordinary functions reuse their cached
            ' samples, shifted by val columns, and compute only the exposed ones.
            If Form1.ParamFunzione Then
                Form1.DisegnaGraficiParam(Form1.EspresXt, Form1.EspresYt, Form1.tmin, Form1.tmax)
            Else
                RicalcolaGraficoPerScroll(val, Form1.XlimMin, Form1.XlimMax, Form1.Espressioni, Form1.Funzioni)
                Form1.DisegnaGrafici()
            End If
        Else
            Me.HScrollBarFunz.Value = pos

        End If

    End Sub

    Private Sub HScrollBarFunz_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles HScrollBarFunz.MouseHover
        ToolTipGrafico.SetToolTip(Me.HScrollBarFunz, CStr(Me.HScrollBarFunz.Value))
        pos = Me.HScrollBarFunz.Value
    End Sub

    ''' <summary>
    ''' The vertical bar grows downward, so an increment lowers both Y limits and a decrement raises
    ''' them.
    ''' </summary>
    Private Sub VScrollBarFunz_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBarFunz.Scroll
        Dim val As Integer

        If VScrollBarFunz.Value > VScrollBarFunz.Minimum And VScrollBarFunz.Value < VScrollBarFunz.Maximum - VScrollBarFunz.LargeChange + 1 Then
            Select Case e.Type
                Case ScrollEventType.SmallIncrement
                    val = Me.VScrollBarFunz.SmallChange
                    Form1.FinestraDatiGrafico.Ymin.Text = Form1.FinestraDatiGrafico.Ymin.Text - (val * Form1.Yrisol)
                    Form1.FinestraDatiGrafico.Ymax.Text = Form1.FinestraDatiGrafico.Ymax.Text - (val * Form1.Yrisol)
                Case ScrollEventType.LargeIncrement
                    val = Me.VScrollBarFunz.LargeChange
                    Form1.FinestraDatiGrafico.Ymin.Text = Form1.FinestraDatiGrafico.Ymin.Text - (val * Form1.Yrisol)
                    Form1.FinestraDatiGrafico.Ymax.Text = Form1.FinestraDatiGrafico.Ymax.Text - (val * Form1.Yrisol)
                Case ScrollEventType.SmallDecrement
                    val = Me.VScrollBarFunz.SmallChange
                    Form1.FinestraDatiGrafico.Ymin.Text = Form1.FinestraDatiGrafico.Ymin.Text + (val * Form1.Yrisol)
                    Form1.FinestraDatiGrafico.Ymax.Text = Form1.FinestraDatiGrafico.Ymax.Text + (val * Form1.Yrisol)
                Case ScrollEventType.LargeDecrement
                    val = Me.VScrollBarFunz.LargeChange
                    Form1.FinestraDatiGrafico.Ymin.Text = Form1.FinestraDatiGrafico.Ymin.Text + (val * Form1.Yrisol)
                    Form1.FinestraDatiGrafico.Ymax.Text = Form1.FinestraDatiGrafico.Ymax.Text + (val * Form1.Yrisol)
                Case ScrollEventType.ThumbPosition
                    If Ypos = Me.VScrollBarFunz.Value Then Exit Sub
                    ' Reversed from the horizontal case: dragging the thumb down by d gives val =
                    ' -d, which lowers the window by d * Yrisol.
                    val = Ypos - Me.VScrollBarFunz.Value
                    Form1.FinestraDatiGrafico.Ymin.Text = Form1.FinestraDatiGrafico.Ymin.Text + (val * Form1.Yrisol)
                    Form1.FinestraDatiGrafico.Ymax.Text = Form1.FinestraDatiGrafico.Ymax.Text + (val * Form1.Yrisol)
                Case ScrollEventType.ThumbTrack
                    Exit Sub
                Case ScrollEventType.EndScroll
                    Exit Sub

            End Select

            If Math.Abs(CDbl(Form1.FinestraDatiGrafico.Ymax.Text) - CDbl(Form1.FinestraDatiGrafico.Ymin.Text)) = 0 Then Exit Sub

            Form1.YlimMax = CDbl(Form1.FinestraDatiGrafico.Ymax.Text)
            Form1.YlimMin = CDbl(Form1.FinestraDatiGrafico.Ymin.Text)

            If Form1.ParamFunzione Then
                Form1.DisegnaGraficiParam(Form1.EspresXt, Form1.EspresYt, Form1.tmin, Form1.tmax)
            Else
                ' No sample shift is needed vertically, since a function's values do not depend on
                ' the Y limits.
                Form1.DisegnaGrafici()
            End If
        Else
            Me.VScrollBarFunz.Value = Ypos
        End If
    End Sub

    Private Sub VScrollBarFunz_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles VScrollBarFunz.MouseHover
        ToolTipGrafico.SetToolTip(Me.VScrollBarFunz, CStr(Me.VScrollBarFunz.Value))
        Ypos = Me.VScrollBarFunz.Value
    End Sub

    ''' <summary>
    ''' Toggles the grid, redraws the axes into the shared image, shows that image and mirrors the
    ''' state in the settings checkbox.
    ''' </summary>
    Private Sub GrigliaONOFF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrigliaONOFF.Click
        ' ImmagineGrafico is Nothing until a graph has been drawn, so the grid toggle is ignored until then.
        If Form1.ImmagineGrafico Is Nothing Then Exit Sub
        Form1.GrigliaOn = Not Form1.GrigliaOn
        Form1.DisegnaAssi(Form1.Xassi, Form1.Yassi)
        Form1.FinestraGrafico.PictureGrafico.Image = Form1.ImmagineGrafico
        Form1.FinestraDatiGrafico.CheckBoxGriglia.Checked = Form1.GrigliaOn
    End Sub

    ''' <summary>
    ''' Shifts each cached sample array (one value per pixel column) by inc columns and computes
    ''' only the columns that become visible. FV must hold at least NumeroFunzione arrays, and inc
    ''' must be smaller than their length.
    ''' </summary>
    Private Sub RicalcolaGraficoPerScroll(ByVal inc As Integer, ByVal xmin As Double, ByVal xmax As Double, ByVal expr() As String, ByRef FV() As Object)
        Dim k As Integer
        Dim i As Integer
        Dim fi() As Double
        Dim xi As Double

        ' Nothing is cached yet, or there is no shift, so the arrays are left as they are.
        If FV Is Nothing Or inc = 0 Then Exit Sub

        ' For a positive inc the window moved right: values slide toward index 0 and the tail is
        ' refilled. With length 400 and inc 5, indices 0-394 take 5-399, and 395-399 are computed.
        If inc > 0 Then
            For k = 0 To Form1.NumeroFunzione - 1
                fi = CType(FV(k), Double())
                For i = 0 To fi.Length - inc - 1
                    FV(k)(i) = FV(k)(i + inc)
                Next i

                ' The first refilled column sits at xmin + (length - inc) * Xrisol, with xmin
                ' already the new lower limit. For the example above that is xmin + 395 * Xrisol.
                xi = xmin + (fi.Length - inc) * Form1.Xrisol

                For i = fi.Length - inc To fi.Length - 1
                    FV(k)(i) = CalcolaOrdinata(expr(k), xi, 1)
                    If Double.IsNaN(FV(k)(i)) Then FV(k)(i) = 0 'dove la funzione non è reale resta 0, come in RicalcolaGrafico
                    xi += Form1.Xrisol
                Next i
            Next k
        Else

            For k = 0 To Form1.NumeroFunzione - 1
                fi = CType(FV(k), Double())

                ' The copy runs from the top index downward so each source is read before it is
                ' overwritten. With inc = -5, index 399 takes 394, down to index 5 taking 0.
                For i = fi.Length - 1 To -inc Step -1
                    FV(k)(i) = FV(k)(i + inc)
                Next i

                ' The start point is measured back from xmax. With length 400 and inc = -5 it is
                ' xmax - 395 * Xrisol, for index 5.
                xi = xmax - (fi.Length + inc) * Form1.Xrisol

                ' Indices |inc| down to 0 are recomputed, stepping x back one resolution each
                ' time. This includes index |inc|, which the copy above also wrote.
                For i = -inc To 0 Step -1
                    FV(k)(i) = CalcolaOrdinata(expr(k), xi, 1)
                    If Double.IsNaN(FV(k)(i)) Then FV(k)(i) = 0 'dove la funzione non è reale resta 0, come in RicalcolaGrafico
                    xi -= Form1.Xrisol
                Next i
            Next k
        End If

    End Sub

End Class
