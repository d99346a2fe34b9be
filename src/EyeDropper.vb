' Provides the settings dialog and an embedded eyedropper control that samples the screen colour
' under the mouse. The dialog loads saved options into its controls on Load and writes them back
' through ConfigOpt on Save. The startup checkbox adds or removes a Windows Run registry entry.
' During a left-button drag, the control enlarges into a zoom window, copies a small block of
' screen pixels around the cursor and shows it magnified. It reports the centre pixel through
' SelectedColorChanging while the drag lasts and through SelectedColorChanged on release, and the
' form mirrors both into panEyedropper.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports Microsoft.Win32

Partial Public Class ConfigForm

    ''' <summary>
    ''' Fires once on mouse release, so the panel ends up showing the final picked colour even if it
    ''' did not change.
    ''' </summary>
    Private Sub EyeDropper1_SelectedColorChanged(ByVal sender As Object, ByVal CurrColor As System.Drawing.Color) Handles EyeDropper1.SelectedColorChanged
        Me.panEyedropper.BackColor = CurrColor
    End Sub

    ''' <summary>
    ''' Fires only when the sampled colour differs from the previous one, so the panel tracks the
    ''' colour live during a drag.
    ''' </summary>
    Private Sub EyeDropper1_SelectedColorChanging(ByVal sender As Object, ByVal CurrColor As System.Drawing.Color) Handles EyeDropper1.SelectedColorChanging
        Me.panEyedropper.BackColor = CurrColor
    End Sub

    Private Sub SaveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        ' The colour is stored as its signed ARGB integer in text form; ConfigForm_Load turns it
        ' back into a Color.
        ConfigOpt.SetOption("trigColor", Me.panEyedropper.BackColor.ToArgb.ToString)
        ConfigOpt.SetOption("KeyString", Me.TextBoxKey.Text)
        ConfigOpt.SetOption("AutoLoad", Me.AutoLoad.Checked.ToString)
        ConfigOpt.SetOption("AutoArm", Me.CheckBox_AutoArm.Checked.ToString)
        ConfigOpt.SetOption("AutoLoad-Filename", Me.TextBox_Loadfilename.Text)
        ConfigOpt.SetOption("WindowsStartup", Me.CheckBoxStartWindows.Checked.ToString)

        ConfigOpt.SetOption("DetectDelay_textbox", Me.DetectDelay_textbox.Text)
        ConfigOpt.SetOption("CheckDelay_textbox", Me.CheckDelay_textbox.Text)

        ' Store runs after every SetOption, so all the values set here are written together before
        ' the form closes.
        ConfigOpt.Store()
        Me.Close()
    End Sub

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButt.Click
        'Cancel click
        Me.Close()
    End Sub

    Private Sub ConfigForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'On Form load bind the control to show saved values
        'if the registration key has already been entered prevent someone from stealing it --- just type the registration key is stored locally
        If ConfigOpt.GetOption("KeyString") <> "" Then
            ' The saved key is shown first and then locked only if it fits the expected shape: a
            ' hyphen, more than 20 characters, and the fixed prefix and suffix.
            Me.TextBoxKey.Text = ConfigOpt.GetOption("KeyString")
            If Me.TextBoxKey.Text.Contains("-") And (TextBoxKey.Text.Length > 20) And Me.TextBoxKey.Text.StartsWith("F4623") And Me.TextBoxKey.Text.EndsWith("35B6D29") Then
                Me.TextBoxKey.Enabled = False
            End If
        End If
        ' Assigning Checked here raises the CheckedChanged handlers whenever the saved value
        ' differs from the designer default. For CheckBoxStartWindows, that can add a registry
        ' entry during load.
        Me.AutoLoad.Checked = ConfigOpt.GetOptionBoolean("AutoLoad")
        Me.CheckBox_AutoArm.Checked = ConfigOpt.GetOptionBoolean("AutoArm")

        Me.TextBox_Loadfilename.Text = ConfigOpt.GetOption("AutoLoad-Filename")
        Me.CheckBoxStartWindows.Checked = ConfigOpt.GetOptionBoolean("WindowsStartup")

        Me.DetectDelay_textbox.Text = ConfigOpt.GetOption("DetectDelay_textbox")
        Me.CheckDelay_textbox.Text = ConfigOpt.GetOption("CheckDelay_textbox")

        'startcolor
        If ConfigOpt.GetOption("trigColor") <> "" Then
            'set color code
            Me.panEyedropper.BackColor = Color.FromArgb(ConfigOpt.GetOption("trigColor"))
        End If

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        System.Diagnostics.Process.Start("http://www.caldelor.com/Color-Clicker.html")
    End Sub
    ''' <summary>
    ''' Lets the user choose the script file for AutoLoad; the path lands in TextBox_Loadfilename
    ''' and is saved only when Save is clicked.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'OOLL filename load bit
        'Set the Filter property
        OpenFileDialog1.Filter = "MouseClickerScript (*.mcs)|*.mcs|All Files (*.*)|*.*"

        'Check that the file exists before opening it 
        OpenFileDialog1.CheckFileExists = True

        'set default extension
        OpenFileDialog1.DefaultExt = "mcs"
        ' With AddExtension and DefaultExt set, a typed name without an extension gets ".mcs"
        ' appended.
        OpenFileDialog1.AddExtension = True

        If OpenFileDialog1.ShowDialog(Me) = DialogResult.OK Then
            TextBox_Loadfilename.Text = OpenFileDialog1.FileName
        End If
    End Sub

    ''' <summary>
    ''' Writes AppPath as a string value named AppName under the Run key of the chosen hive. Any
    ''' failure, such as a missing key or no write rights (often the case for LocalMachine without
    ''' elevation), lands in the Catch and returns False.
    ''' </summary>
    Public Function StartUpInstall(ByVal AppName As String, ByVal AppPath As String, ByVal InstallToLocalMachine As Boolean) As Boolean
        'Add a product to the Windows Autorun registry key    
        Dim myKey As Microsoft.Win32.RegistryKey
        Dim RegVersion As Microsoft.Win32.RegistryKey
        'The function returns true if succesful, false otherwise    
        Try
            'Set RegVersion to the version you need  
            If InstallToLocalMachine = True Then
                RegVersion = Microsoft.Win32.Registry.LocalMachine
            Else
                RegVersion = Microsoft.Win32.Registry.CurrentUser
            End If
            'if you get error or null, installation failed    
            myKey = RegVersion.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", Microsoft.Win32.RegistryKeyPermissionCheck.ReadWriteSubTree, System.Security.AccessControl.RegistryRights.SetValue)
            myKey.SetValue(AppName, AppPath, Microsoft.Win32.RegistryValueKind.String)
            myKey.Close()
            Return True
        Catch Ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Mirrors StartUpInstall but deletes the named value. Because DeleteValue is called with
    ''' False, a value that is already absent still counts as success.
    ''' </summary>
    Public Function StartUpUnInstall(ByVal AppName As String, ByVal InstallToLocalMachine As Boolean) As Boolean
        'Remove a product from the Windows Autorun registry key    
        'The function returns true if succesful, false otherwise    
        Dim myKey As Microsoft.Win32.RegistryKey
        Dim RegVersion As Microsoft.Win32.RegistryKey
        Try
            If InstallToLocalMachine = True Then
                RegVersion = Microsoft.Win32.Registry.LocalMachine
            Else
                RegVersion = Microsoft.Win32.Registry.CurrentUser
            End If

            myKey = RegVersion.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", Microsoft.Win32.RegistryKeyPermissionCheck.ReadWriteSubTree, System.Security.AccessControl.RegistryRights.SetValue)
            myKey.DeleteValue(AppName, False)
            myKey.Close()
            Return True
        Catch Ex As Exception
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Checking the box adds the Run entry to LocalMachine only when no value with that name exists
    ''' yet, so an existing path is kept. Unchecking always attempts removal.
    ''' </summary>
    Private Sub CheckBoxStartWindows_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxStartWindows.CheckedChanged

        Dim myRegKey As Microsoft.Win32.RegistryKey
        Dim myRegVersion As Microsoft.Win32.RegistryKey
        myRegVersion = Microsoft.Win32.Registry.LocalMachine
        myRegKey = myRegVersion.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run")

        If CheckBoxStartWindows.Checked Then
            'if undefined - try 
            If myRegKey.GetValue("Color-Clicker") = Nothing Then
                StartUpInstall("Color-Clicker", My.Application.Info.DirectoryPath & "\Color-Clicker.exe", True)
            End If
        Else
            StartUpUnInstall("Color-Clicker", True)
        End If
    End Sub

    ''' <summary>
    ''' Copies the current screen position of the cursor into the caller's variable.
    ''' </summary>
    Private Sub GetCoords(ByRef coords As Point)

        coords = Cursor.Position
    End Sub

    ''' <summary>
    ''' DefaultEvent makes SelectedColorChanged the handler the designer creates on a double-click.
    ''' The toolbox icon is read from an embedded bitmap resource.
    ''' </summary>
    <ToolboxItem(True), _
    ToolboxBitmap(GetType(EyeDropper), "ColorPickerLib.EyeDropper.bmp"), _
    DefaultEvent("SelectedColorChanged")> _
    Public Class EyeDropper
        Inherits UserControl

#Region "Events"

        Public Delegate Sub SelectedColorChangingEventHandler(ByVal sender As Object, ByVal CurrColor As Color)
        Public Event SelectedColorChanging As SelectedColorChangingEventHandler

        Public Delegate Sub SelectedColorChangedEventHandler(ByVal sender As Object, ByVal CurrColor As Color)
        Public Event SelectedColorChanged As SelectedColorChangedEventHandler

#End Region

#Region "Member Variables"

        Private szDownSize As Size
        Private bmpScreenShot As Bitmap
        Private DropperCursor As Cursor
        ''' <summary>
        ''' Magnification factor: each captured screen pixel is drawn as a sngZoom by sngZoom block
        ''' in the zoom window.
        ''' </summary>
        Private sngZoom As Single
        ''' <summary>
        ''' True only between a left MouseDown and the next MouseUp; OnPaint uses it to pick zoom
        ''' view or button view.
        ''' </summary>
        Private blnGettingPixelColor As Boolean
        Private szZoomWindowSize As Size
        Private bmpButtonImage As Bitmap

#End Region

#Region "Control Methods"

        ''' <summary>
        ''' Sets the defaults: a 26x26 button, a 120x120 zoom window and 8x zoom.
        ''' RecalcScreenShotSize on Load derives the capture bitmap size from these.
        ''' </summary>
        Public Sub New()
            Me.szDownSize = New Size(26, 26)
            Me.szZoomWindowSize = New Size(120, 120)
            Me.sngZoom = 8
        End Sub

        Private Sub ColorPicker_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

            ' Must run before any capture or paint, since GetScreenShot and OnPaint depend on
            ' bmpScreenShot.
            RecalcScreenShotSize()

            Dim [lib] As System.Reflection.Assembly = Me.GetType.Assembly
            Dim resourcename As String = [lib].GetName.Name

            Try
                ' The cursor resource name is the assembly name plus ".Dropper.cur". If the
                ' resource cannot be read, the Catch falls back to the standard cross cursor.
                Dim cursStrm As IO.Stream = [lib].GetManifestResourceStream(resourcename & ".Dropper.cur")

                Me.DropperCursor = New Cursor(cursStrm)
            Catch ex As Exception
                Me.DropperCursor = Cursors.Cross
            End Try

            ' Builds the initial button icon with a blue tip; MouseUp later redraws it with the
            ' picked colour.
            Me.DrawDropper(Color.Blue)

        End Sub

        <Description("Current Color at the Cursor Location")> _
        <Category("Appearance EyeDropper")> _
        Public Property SelectedColor() As Color
            Get
                Return _SelectedColor
            End Get
            Set(ByVal value As Color)
                ' Setting the same colour again raises nothing, so handlers see each distinct
                ' colour only once per change.
                If _SelectedColor <> value Then
                    _SelectedColor = value
                    RaiseEvent SelectedColorChanging(Me, _SelectedColor)
                End If
            End Set
        End Property
        Private _SelectedColor As Color

        <Category("Appearance EyeDropper")> _
        <Description("Color of the Border")> _
        Public Property BorderColor() As Color
            Get
                Return _BorderColor
            End Get
            Set(ByVal value As Color)
                _BorderColor = value
                Me.Invalidate()
            End Set
        End Property
        Private _BorderColor As Color

        <Category("Appearance EyeDropper")> _
        <Description("Background Color for the Button")> _
        Public Property ButtonColor() As Color
            Get
                Return _ButtonColor
            End Get
            Set(ByVal value As Color)
                _ButtonColor = value
                Me.Invalidate()
            End Set
        End Property
        Private _ButtonColor As Color

        Private Sub EyeDropScreen_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown

            If e.Button = Windows.Forms.MouseButtons.Left Then

                Me.Cursor = Me.DropperCursor
                Me.blnGettingPixelColor = True
                ' Growing the control to the zoom size and bringing it to the front lets the
                ' magnified view overlay neighbouring controls.
                Me.Size = szZoomWindowSize
                Me.BringToFront()
                Me.Invalidate()

            End If

        End Sub

        Private Sub EyeDropScreen_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove

            ' WinForms captures the mouse on MouseDown, so moves keep arriving with the left
            ' button held even after the cursor leaves the control.
            If e.Button = Windows.Forms.MouseButtons.Left Then
                Me.GetScreenShot()
            End If

        End Sub

        ''' <summary>
        ''' Runs for any button. It restores the small button, repaints the icon tip in the last
        ''' sampled colour and always raises SelectedColorChanged.
        ''' </summary>
        Private Sub EyeDropScreen_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp

            Me.Cursor = Cursors.Default
            Me.blnGettingPixelColor = False
            Me.Size = szDownSize
            Me.DrawDropper(_SelectedColor)
            RaiseEvent SelectedColorChanged(Me, _SelectedColor)
            Me.Invalidate()

        End Sub

#End Region

#Region "Helper Methods"

        Public Sub RecalcScreenShotSize()

            If Me.bmpScreenShot IsNot Nothing Then Me.bmpScreenShot.Dispose()
            ' The capture bitmap covers exactly what the zoom window can show at the current zoom:
            ' 120 / 8 = 15, giving 15x15 screen pixels.
            Me.bmpScreenShot = New Bitmap(CInt(Me.szZoomWindowSize.Width / Me.sngZoom), CInt(Me.szZoomWindowSize.Height / Me.sngZoom))

        End Sub

        Public Sub GetScreenShot()

            Dim ptTopLeft As Point = System.Windows.Forms.Control.MousePosition
            ' Shifts the capture origin so the cursor sits mid-block. Half of 15 is 7.5, and the
            ' Integer assignment rounds it, so the origin lands roughly 7 or 8 pixels up and left.
            ptTopLeft.X -= Me.bmpScreenShot.Width / 2
            ptTopLeft.Y -= Me.bmpScreenShot.Height / 2

            Using g As Graphics = Graphics.FromImage(Me.bmpScreenShot)
                g.CopyFromScreen(ptTopLeft, New Point(0, 0), Me.bmpScreenShot.Size)
            End Using

            ' The centre pixel index is 15 / 2 = 7.5, which Visual Basic's banker's rounding turns
            ' into 8. Refresh then repaints immediately so the zoom follows the cursor.
            Me.SelectedColor = Me.bmpScreenShot.GetPixel(Me.bmpScreenShot.Size.Width / 2, Me.bmpScreenShot.Size.Height / 2)
            Me.Refresh()

        End Sub

        Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)

            MyBase.OnPaint(e)

            Dim rectBase As Rectangle
            Dim intCornerRadius As Integer

            If Me.bmpScreenShot IsNot Nothing Then

                ' Nearest-neighbour scaling keeps each screen pixel as a sharp 8x8 block instead
                ' of a blur.
                e.Graphics.InterpolationMode = InterpolationMode.NearestNeighbor
                e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.None

                Try

                    If Me.blnGettingPixelColor Then
                        intCornerRadius = 0

                        ' size the big zoom window
                        rectBase.Size = Me.szZoomWindowSize

                        ' Outlines the centre block of the zoom. With 120 and 8, the left edge is
                        ' 60 - 4 + 1 = 57 and the size is 7, marking the block the sampled pixel
                        ' is drawn into.
                        Dim rectCenter As Rectangle = New Rectangle(Me.szZoomWindowSize.Width / 2 - (Me.sngZoom / 2) + 1, _
                                                        Me.szZoomWindowSize.Height / 2 - (Me.sngZoom / 2) + 1, _
                                                                 Me.sngZoom - 1, _
                                                                 Me.sngZoom - 1)

                        e.Graphics.DrawImage(Me.bmpScreenShot, 0, 0, Me.szZoomWindowSize.Width, Me.szZoomWindowSize.Height)
                        e.Graphics.DrawRectangle(Pens.Black, rectCenter)
                    Else
                        intCornerRadius = 3

                        rectBase.Size = Me.szDownSize
                        e.Graphics.FillRectangle(New SolidBrush(Me.BackColor), New Rectangle(New Point(0, 0), Me.szDownSize))
                        e.Graphics.FillPath(New SolidBrush(_ButtonColor), GetRectPath(rectBase, intCornerRadius))
                        ' The 16x16 dropper icon is offset by 3 so it sits inside the 26x26
                        ' rounded button.
                        e.Graphics.DrawImage(Me.bmpButtonImage, 3, 3)

                    End If

                Catch ex As Exception

                End Try

            End If

            ' draw border 
            e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            ' The border is drawn in both modes with the same rect and radius used above. In zoom
            ' mode, radius 0 gives a square frame.
            e.Graphics.DrawPath(New Pen(_BorderColor), GetRectPath(rectBase, intCornerRadius))

        End Sub

        Private Sub DrawDropper(ByVal TipColor As Color)

            ' A new bitmap is built on every call, replacing the previous icon; only the tip lines
            ' use TipColor.
            Me.bmpButtonImage = New Bitmap(16, 16)

            Using g As Graphics = Graphics.FromImage(Me.bmpButtonImage)

                g.SmoothingMode = SmoothingMode.AntiAlias

                g.DrawLine(Pens.Gray, 0, 15, 0, 13)
                g.DrawLine(Pens.Black, 0, 13, 7, 6)
                g.DrawLine(Pens.Gray, 0, 15, 2, 15)
                g.DrawLine(Pens.Black, 2, 15, 9, 8)
                g.DrawLine(Pens.White, 1, 13, 8, 6)
                g.DrawLine(Pens.Silver, 1, 14, 8, 7)
                g.DrawLine(Pens.Silver, 2, 14, 9, 7)
                g.DrawLine(New Pen(TipColor), 1, 13, 4, 10)
                g.DrawLine(New Pen(TipColor), 1, 14, 5, 10)
                g.DrawLine(New Pen(TipColor), 2, 14, 6, 10)
                g.DrawLine(Pens.Black, 6, 3, 12, 9)
                g.DrawLine(Pens.Black, 7, 3, 12, 8)
                g.DrawLine(Pens.Black, 9, 3, 12, 0)
                g.DrawLine(Pens.Black, 12, 0, 14, 0)
                g.DrawLine(Pens.Black, 15, 1, 15, 3)
                g.DrawLine(Pens.Black, 12, 6, 15, 3)

                g.DrawLine(Pens.Gray, 9, 4, 12, 1)
                g.DrawLine(Pens.White, 10, 4, 13, 1)
                g.DrawLine(Pens.DimGray, 10, 5, 14, 1)
                g.DrawLine(Pens.DimGray, 11, 5, 14, 2)
                g.DrawLine(Pens.Black, 11, 6, 14, 3)

            End Using

        End Sub

        Public Function GetRectPath(ByVal BaseRect As RectangleF, ByVal CornerRadius As Integer) As GraphicsPath

            ' Shrinks the base by 2 so the border pen stays inside the control. For example, 26x26
            ' becomes 24x24, and with radius 3 each corner arc fits in a 6x6 square.
            Dim rect As Rectangle = New Rectangle(0, 0, BaseRect.Width - 2, BaseRect.Height - 2)
            Dim grPath As New GraphicsPath()

            If CornerRadius = 0 Then
                grPath.AddRectangle(rect)
            Else
                With grPath
                    ' The arcs run clockwise from the top-left corner. Moving tmpRect to each
                    ' corner in turn and closing the figure lets the path draw the straight edges
                    ' between the arcs.
                    Dim tmpRect As New RectangleF(rect.Location, _
                        New SizeF(CornerRadius * 2, CornerRadius * 2))

                    .AddArc(tmpRect, 180, 90)
                    tmpRect.X = rect.Right - (CornerRadius * 2)
                    .AddArc(tmpRect, 270, 90)
                    tmpRect.Y = rect.Bottom - (CornerRadius * 2)
                    .AddArc(tmpRect, 0, 90)
                    tmpRect.X = rect.Left
                    .AddArc(tmpRect, 90, 90)
                    .CloseFigure()
                End With
            End If

            Return grPath

        End Function

#End Region

    End Class

End Class
