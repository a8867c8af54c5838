' Owner-draws menu items: MeasureMenuItems sizes each item when WinForms asks for its size, and
' DrawMenuItems paints it, both using the same font so measured and drawn text match. Shortcut
' text for the maximize and minimize items comes from registry values read through RegEdit, the
' launch item uses fixed text, and every other item turns its Shortcut into text. AppendShortCut,
' ShortCutKey and ShortCutStart work out where shortcut text goes so that it ends near x = 200.
' Module-level fields such as TextColor, TextFormat and MaxMenuWidth carry state from one call to
' the next.
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports System.Drawing
Module MenuSettings

    ''' <summary>
    ''' Widest item width seen so far. It only grows, so an item measured later is given at least
    ''' the width of every item measured before it.
    ''' </summary>
    Private Dim MaxMenuWidth As Integer
    ''' <summary>
    ''' One font is shared by measuring and drawing, so the sizes from MeasureString match the text
    ''' that is drawn.
    ''' </summary>
    Private Dim aFont As New Font("Tahoma", 8)
    ''' <summary>
    ''' Shared by every call, so each call sets its hotkey and tab options again before using it.
    ''' </summary>
    Private Dim TextFormat As New StringFormat
    ''' <summary>
    ''' Changed to the highlight colour while a selected item is drawn, so DrawMenuItems resets it
    ''' at the start of each call.
    ''' </summary>
    Private Dim TextColor As Color = SystemColors.MenuText
    Private Dim Selected As Boolean = False
    Private Dim GrayPen As New Pen(Color.Gray)
    Private Dim WhitePen As New Pen(Color.White)
    Private Dim BlackPen As New Pen(Color.Black)
    Private Dim TextSize As Size
    Private Dim GradientStyle As Brush
    Private Dim Maximize_Shortcut As String
    Private Dim Minimize_Shortcut As String
    ''' <summary>
    ''' Used by every method that reads the user's maximize and minimize shortcut text from the
    ''' registry.
    ''' </summary>
    Public Dim RegEdit As New clsRegistry

    ''' <summary>
    ''' Paints the item in its normal look first. If the item is selected, it paints over all of
    ''' that with the highlight and draws the text again, because the selection check happens after
    ''' the normal pass.
    ''' </summary>
    Public Sub DrawMenuItems(ByVal e As DrawItemEventArgs, ByVal MI As MenuItem, ByVal m_BitMap As Image)

        ' If any drawing or registry call fails, execution moves on to the next statement, so an
        ' error leaves part of the item undrawn instead of stopping the menu.
        On Error Resume Next

        ' Without this reset, an item drawn after a selected one would be drawn in the highlight
        ' text colour.
        TextColor = SystemColors.MenuText

        ' Text starts 30 px in, past the 25 px gradient strip that holds the icon, plus a 5 px
        ' gap.
        Dim sLeft As Single = e.Bounds.Left + 30
        Dim [sTop] As Single = e.Bounds.Top + 4
        Dim sRight As Single = e.Bounds.Right
        Dim sBottom As Single = e.Bounds.Bottom - 2
        ' Only Left and Top of RecF are used below, as the starting point of the item text.
        Dim RecF As New RectangleF(sLeft, [sTop], sRight, sBottom)

        ' The registry is read again on every paint, so a changed shortcut shows up the next time
        ' the menu is drawn.
        Maximize_Shortcut = RegEdit.ViewKey(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\SOF2 Minimizer\Options", "Maximize Shortcut")
        Minimize_Shortcut = RegEdit.ViewKey(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\SOF2 Minimizer\Options", "Minimize Shortcut")

        ' Show turns an "&" in the item text into an underline under the next letter instead of
        ' drawing the "&".
        TextFormat.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show
        TextFormat.SetTabStops(60, New Single() {0})
        e.DrawBackground()

        e.Graphics.FillRectangle(System.Drawing.SystemBrushes.Menu, e.Bounds)

        Dim rect As New RectangleF(e.Bounds.Left, e.Bounds.Top, 25, e.Bounds.Height)


        ' The gradient runs from left to right across the 25 px strip and is disposed right after
        ' filling, since a new brush is made on each call.
        GradientStyle = New Drawing2D.LinearGradientBrush( _
        rect, Color.LightSlateGray, Color.Lavender, _
        Drawing2D.LinearGradientMode.Horizontal)
        ' The strip is drawn at x = 0, not at Bounds.Left.
        e.Graphics.FillRectangle(GradientStyle, 0, e.Bounds.Top, 25, e.Bounds.Height)
        GradientStyle.Dispose()


        If m_BitMap Is Nothing Then

            ' Text of "-" marks a separator: a gray line with a white line one pixel below it
            ' gives an etched look, matching the 9 px height set in MeasureMenuItems.
            If MI.Text = "-" Then
                e.Graphics.DrawLine(GrayPen, 25, e.Bounds.Top + 4, e.Bounds.Width, e.Bounds.Top + 4)
                e.Graphics.DrawLine(WhitePen, 25, e.Bounds.Top + 5, e.Bounds.Width, e.Bounds.Top + 5)
            Else
                e.Graphics.DrawString(MI.Text, aFont, New System.Drawing.SolidBrush(TextColor), RecF.Left, RecF.Top + 1, TextFormat)

                If MI.ShowShortcut = True Then
                    ' The maximize and minimize items show the shortcut text read from the
                    ' registry, the launch item shows fixed text, and any other item shows its
                    ' Shortcut turned into text.
                    If MI.Text = "&Maximize" Then

                        e.Graphics.DrawString(Maximize_Shortcut, aFont, New System.Drawing.SolidBrush(TextColor), ShortCutStart(MI, e), RecF.Top + 1, TextFormat)
                    ElseIf MI.Text = "&Minimize" Then
                        e.Graphics.DrawString(Minimize_Shortcut, aFont, New System.Drawing.SolidBrush(TextColor), ShortCutStart(MI, e), RecF.Top + 1, TextFormat)
                    ElseIf MI.Text = "&Launch Ventrilo" Then
                        e.Graphics.DrawString("Shift + V", aFont, New System.Drawing.SolidBrush(TextColor), ShortCutStart(MI, e), RecF.Top + 1, TextFormat)
                    Else
                        e.Graphics.DrawString(ShortCutKey(MI), aFont, New System.Drawing.SolidBrush(TextColor), ShortCutStart(MI, e), RecF.Top + 1, TextFormat)
                    End If
                End If
            End If
        Else

            ' The icon is drawn at its own size, 4 px in and 3 px down, inside the gradient strip.
            e.Graphics.DrawImageUnscaled(m_BitMap, e.Bounds.Left + 4, e.Bounds.Top + 3)
            e.Graphics.DrawString(MI.Text, aFont, New System.Drawing.SolidBrush(TextColor), RecF.Left, RecF.Top + 1, TextFormat)
            If MI.ShowShortcut = True Then
                If MI.Text = "&Maximize" Then
                    e.Graphics.DrawString(Maximize_Shortcut, aFont, New System.Drawing.SolidBrush(TextColor), ShortCutStart(MI, e), RecF.Top + 1, TextFormat)
                ElseIf MI.Text = "&Minimize" Then
                    e.Graphics.DrawString(Minimize_Shortcut, aFont, New System.Drawing.SolidBrush(TextColor), ShortCutStart(MI, e), RecF.Top + 1, TextFormat)
                ElseIf MI.Text = "&Launch Ventrilo" Then
                    e.Graphics.DrawString("Shift + V", aFont, New System.Drawing.SolidBrush(TextColor), ShortCutStart(MI, e), RecF.Top + 1, TextFormat)
                Else
                    e.Graphics.DrawString(ShortCutKey(MI), aFont, New System.Drawing.SolidBrush(TextColor), ShortCutStart(MI, e), RecF.Top + 1, TextFormat)
                End If
            End If
        End If

        ' State is a set of bit flags, so the Selected bit is masked out on its own.
        Selected = (e.State And DrawItemState.Selected) = DrawItemState.Selected
        If Selected = True Then

            ' Everything drawn above is covered by the highlight fill, so the icon, text and
            ' shortcut must all be drawn again on top of it.
            e.DrawBackground()
            e.Graphics.FillRectangle(SystemBrushes.Highlight, e.Bounds)
            TextColor = System.Drawing.SystemColors.HighlightText

            ' The border is drawn 1 px inside the item on each side, so it stays within Bounds.
            e.Graphics.DrawRectangle(BlackPen, e.Bounds.Left + 1, e.Bounds.Top, e.Bounds.Width - 2, e.Bounds.Height - 1)

            If Not m_BitMap Is Nothing Then

                ' The raised copy is a new bitmap, so it is disposed as soon as it has been drawn.
                Dim RaisedImage As Image = GetRaisedImage(m_BitMap)
                e.Graphics.DrawImageUnscaled(RaisedImage, e.Bounds.Left + 4, e.Bounds.Top + 3)
                RaisedImage.Dispose()
                e.Graphics.DrawString(MI.Text, aFont, New System.Drawing.SolidBrush(TextColor), RecF.Left, RecF.Top + 1, TextFormat)
                If MI.ShowShortcut = True Then
                    If MI.Text = "&Maximize" Then
                        e.Graphics.DrawString(Maximize_Shortcut, aFont, New System.Drawing.SolidBrush(TextColor), ShortCutStart(MI, e), RecF.Top + 1, TextFormat)
                    ElseIf MI.Text = "&Minimize" Then
                        e.Graphics.DrawString(Minimize_Shortcut, aFont, New System.Drawing.SolidBrush(TextColor), ShortCutStart(MI, e), RecF.Top + 1, TextFormat)

                    ElseIf MI.Text = "&Launch Ventrilo" Then
                        e.Graphics.DrawString("Shift + V", aFont, New System.Drawing.SolidBrush(TextColor), ShortCutStart(MI, e), RecF.Top + 1, TextFormat)
                    Else
                        e.Graphics.DrawString(ShortCutKey(MI), aFont, New System.Drawing.SolidBrush(TextColor), ShortCutStart(MI, e), RecF.Top + 1, TextFormat)
                    End If
                End If
            Else
                e.Graphics.DrawString(MI.Text, aFont, New System.Drawing.SolidBrush(TextColor), RecF.Left, RecF.Top + 1, TextFormat)

                If MI.ShowShortcut = True Then
                    If MI.Text = "&Maximize" Then
                        e.Graphics.DrawString(Maximize_Shortcut, aFont, New System.Drawing.SolidBrush(TextColor), ShortCutStart(MI, e), RecF.Top + 1, TextFormat)
                    ElseIf MI.Text = "&Minimize" Then
                        e.Graphics.DrawString(Minimize_Shortcut, aFont, New System.Drawing.SolidBrush(TextColor), ShortCutStart(MI, e), RecF.Top + 1, TextFormat)
                    ElseIf MI.Text = "&Launch Ventrilo" Then
                        e.Graphics.DrawString("Shift + V", aFont, New System.Drawing.SolidBrush(TextColor), ShortCutStart(MI, e), RecF.Top + 1, TextFormat)
                    Else
                        e.Graphics.DrawString(ShortCutKey(MI), aFont, New System.Drawing.SolidBrush(TextColor), ShortCutStart(MI, e), RecF.Top + 1, TextFormat)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Gives a separator a fixed height, and gives any other item a height and width taken from its
    ''' measured text and shortcut.
    ''' </summary>
    Public Sub MeasureMenuItems(ByVal e As MeasureItemEventArgs, ByVal MI As MenuItem)

        On Error Resume Next

        If MI.Text = "-" Then
            e.ItemHeight = 9
        Else

            TextFormat.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show
            TextFormat.SetTabStops(60, New Single() {0})
            ' Sets TextSize (the module field) to the size of the item text in the shared font.
            TextSize = e.Graphics.MeasureString(MI.Text, aFont).ToSize
            ' AppendShortCut already subtracts the text width and the shortcut width. So if the
            ' text is 60 and both shortcut measures are 40, the width is 60 + 70 + 40 + 15 = 185,
            ' no matter how wide the text is.
            TextSize.Width += AppendShortCut(MI, e) + ShortCutKey(MI, e).Width + 15
            ' Adds 20 more, e.g. 185 becomes 205. The result is then kept as the running maximum.
            MaxMenuWidth = Math.Max(MaxMenuWidth, TextSize.Width + 20)
            ' The item is tall enough for the text or a small icon, whichever is larger. For
            ' example, text 13 px high needs 23, so the item is 23 px unless SmallIconSize.Height
            ' + 6 is larger.
            e.ItemHeight = Math.Max(TextSize.Height + 10, SystemInformation.SmallIconSize.Height + 6)
            e.ItemWidth = MaxMenuWidth
        End If
    End Sub

    ''' <summary>
    ''' Returns the space left when the item text, its shortcut text and a 30 px margin are taken
    ''' from 200. It returns the default of 0 when ShowShortcut is False.
    ''' </summary>
    Public Function AppendShortCut(ByVal Mi As MenuItem, ByVal e As MeasureItemEventArgs) As Integer

        Dim ShortCut As Shortcut = Mi.Shortcut
        ' Shortcut values are made of Keys flags, so the Keys type converter can turn them into
        ' readable key text.
        Dim sConverter As String = System.ComponentModel.TypeDescriptor.GetConverter(GetType(System.Windows.Forms.Keys)).ConvertToString(ShortCut)
        Maximize_Shortcut = RegEdit.ViewKey(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\SOF2 Minimizer\Options", "Maximize Shortcut")
        Minimize_Shortcut = RegEdit.ViewKey(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\SOF2 Minimizer\Options", "Minimize Shortcut")

        If Mi.ShowShortcut Then
            Dim OriginalSize As System.Drawing.Size = e.Graphics.MeasureString(Mi.Text, aFont).ToSize
            Dim ShortCutSize As System.Drawing.Size
            If Mi.Text = "&Maximize" Then
                ShortCutSize = e.Graphics.MeasureString(Maximize_Shortcut, aFont).ToSize()
            ElseIf Mi.Text = "&Minimize" Then
                ShortCutSize = e.Graphics.MeasureString(Minimize_Shortcut, aFont).ToSize()

            ElseIf Mi.Text = "&Launch Ventrilo" Then
                ShortCutSize = e.Graphics.MeasureString("Shift + V", aFont).ToSize()
            Else

                ShortCutSize = e.Graphics.MeasureString(sConverter, aFont).ToSize
            End If
            ' Example: text width 60 and shortcut width 40 give 200 - (100 + 30) = 70.
            Dim Difference As Integer = 200 - ((OriginalSize.Width + ShortCutSize.Width) + 30)
            Return Difference
        End If
    End Function

    ''' <summary>
    ''' Returns the x position where shortcut text should start so that it ends at x = 200. It
    ''' returns the default of 0 when the item neither shows nor has a shortcut.
    ''' </summary>
    Public Function ShortCutStart(ByVal MI As MenuItem, ByVal e As DrawItemEventArgs) As Integer

        Dim ShortCut As Shortcut = MI.Shortcut
        Dim sConverter As String = System.ComponentModel.TypeDescriptor.GetConverter(GetType(System.Windows.Forms.Keys)).ConvertToString(ShortCut)
        Maximize_Shortcut = RegEdit.ViewKey(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\SOF2 Minimizer\Options", "Maximize Shortcut")
        Minimize_Shortcut = RegEdit.ViewKey(clsRegistry.RegistryRoots.HKEY_LOCAL_MACHINE, "SOFTWARE\SOF2 Minimizer\Options", "Minimize Shortcut")

        If MI.ShowShortcut Or MI.Shortcut <> System.Windows.Forms.Shortcut.None Then

            Dim TextSize As System.Drawing.Size
            If MI.Text = "&Maximize" Then
                TextSize = e.Graphics.MeasureString(Maximize_Shortcut, aFont).ToSize()
            ElseIf MI.Text = "&Minimize" Then
                TextSize = e.Graphics.MeasureString(Minimize_Shortcut, aFont).ToSize()
            ElseIf MI.Text = "&Launch Ventrilo" Then
                TextSize = e.Graphics.MeasureString("Shift + V", aFont).ToSize()
            Else
                TextSize = e.Graphics.MeasureString(sConverter, aFont).ToSize
            End If
            ' Example: shortcut text 40 px wide starts at 200 - 40 = 160.
            Dim Ar As Integer = 200 - TextSize.Width
            Return Ar
        End If
    End Function

    ''' <summary>
    ''' Gives the item's Shortcut as display text, using the Keys converter.
    ''' </summary>
    Public Function ShortCutKey(ByVal MI As MenuItem) As String

        Dim ShortCut As Shortcut = MI.Shortcut
        Dim sConverter As String = System.ComponentModel.TypeDescriptor.GetConverter(GetType(System.Windows.Forms.Keys)).ConvertToString(ShortCut)
        Return sConverter
    End Function

    ''' <summary>
    ''' Gives the size of the shortcut text used when measuring. It uses fixed text for the maximize
    ''' and launch items and the converted Shortcut for all others.
    ''' </summary>
    Public Function ShortCutKey(ByVal MI As MenuItem, ByVal e As MeasureItemEventArgs) As System.Drawing.Size

        Dim ShortCut As Shortcut = MI.Shortcut
        Dim sConverter As String = System.ComponentModel.TypeDescriptor.GetConverter(GetType(System.Windows.Forms.Keys)).ConvertToString(ShortCut)
        If MI.Text = "&Maximize" Then
            Return e.Graphics.MeasureString("Shift + Z", aFont).ToSize()

        ElseIf MI.Text = "&Launch Ventrilo" Then
            Return e.Graphics.MeasureString("Shift + V", aFont).ToSize()
        Else

            Return e.Graphics.MeasureString(sConverter, aFont).ToSize
        End If
    End Function

    ''' <summary>
    ''' Turns each pixel into its colour negative in place, using slow per-pixel GetPixel and
    ''' SetPixel calls, and returns the same bitmap it was given.
    ''' </summary>
    Public Function InvertImage(ByVal iImage As System.Drawing.Bitmap) As System.Drawing.Image

        Dim lngR As Integer
        Dim lngG As Integer
        Dim lngB As Integer
        Dim X As Integer
        Dim Y As Integer

        For X = 0 To iImage.Width - 1
            For Y = 0 To iImage.Height - 1
                lngR = 255 - iImage.GetPixel(X, Y).R
                lngG = 255 - iImage.GetPixel(X, Y).G
                lngB = 255 - iImage.GetPixel(X, Y).B
                ' FromArgb with three values makes the pixel fully opaque. For example, (10, 200,
                ' 255) becomes (245, 55, 0).
                iImage.SetPixel(X, Y, System.Drawing.Color.FromArgb(lngR, lngG, lngB))
            Next
        Next
        Return iImage
    End Function
    ''' <summary>
    ''' Makes a copy 2 px larger, with a gray shadow shifted 2 px down and right, and the original
    ''' image drawn on top, so the icon looks lifted.
    ''' </summary>
    Public Function GetRaisedImage(ByVal image As Image) As Image
        Dim objBitmap As Bitmap = New Bitmap(image)
        Dim objNewBitmap As Bitmap = New Bitmap( _
          objBitmap.Width + 2, objBitmap.Height + 2)
        Dim X, Y As Integer
        For X = 0 To objBitmap.Width - 1
            For Y = 0 To objBitmap.Height - 1
                ' A pixel that equals fully transparent black stays transparent in the shadow. Any
                ' other pixel becomes gray.
                If objBitmap.GetPixel(X, Y).Equals( _
                  Color.FromArgb(0, 0, 0, 0)) Then
                    objNewBitmap.SetPixel(X + 2, Y + 2, Color.Transparent)
                Else
                    objNewBitmap.SetPixel(X + 2, Y + 2, Color.Gray)
                End If
            Next
        Next

        Dim g As Graphics = Graphics.FromImage(objNewBitmap)
        ' Drawing the original at (0, 0) over the shadow leaves the gray showing only along the
        ' right and bottom edges.
        g.DrawImage(image, 0, 0)
        g.Dispose()
        objBitmap.Dispose()

        ' Ownership passes to the caller, which has to dispose the bitmap. DrawMenuItems does
        ' this.
        Return objNewBitmap

    End Function
End Module
