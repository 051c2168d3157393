' Stand-in for DevExpress (XtraBars.Docking2010): written on System.Windows.Forms from the calls of this project's code.
' A WindowsUIButtonPanel shows its Buttons as a row of push/toggle buttons; check buttons of one group (GroupIndex >= 0)
' are exclusive.
Imports System.Collections.ObjectModel
Imports DevExpress.XtraEditors.ButtonPanel

Namespace DevExpress.XtraBars.Docking2010

    Public Enum ButtonStyle
        PushButton
        CheckButton
    End Enum

    Public Class WindowsUIButtonImageOptions
        Public Property SvgImage As DevExpress.Utils.Svg.SvgImage
        Public Property SvgImageSize As Size
    End Class

    Public Class WindowsUIButton
        Inherits BaseButton
        ''' <summary>
        ''' superTip, useImage and isLeft are dropped, and the panel never draws ImageOptions, so
        ''' buttons show text only, where DevExpress shows their SVG images.
        ''' </summary>
        Public Sub New(caption As String, useCaption As Boolean, imageOptions As WindowsUIButtonImageOptions, style As ButtonStyle,
                       toolTip As String, width As Integer, enabled As Boolean, superTip As DevExpress.Utils.SuperToolTip,
                       visible As Boolean, isChecked As Boolean, useImage As Boolean, tag As Object, groupIndex As Integer, isLeft As Boolean)
            Me.Caption = caption
            Me.UseCaption = useCaption
            Me.ImageOptions = imageOptions
            Me.Style = style
            Me.ToolTip = toolTip
            Me.Width = width
            Me.Enabled = enabled
            Me.Visible = visible
            Me.Checked = isChecked
            Me.Tag = tag
            Me.GroupIndex = groupIndex
        End Sub
        Public Property ImageOptions As WindowsUIButtonImageOptions
        Public Property Width As Integer
    End Class

    Public Class WindowsUISeparator
        Inherits BaseButton
    End Class

    Public Class ButtonEventArgs
        Inherits EventArgs
        Public Sub New(button As BaseButton)
            Me.Button = button
        End Sub
        Public ReadOnly Property Button As BaseButton
    End Class

    Public Delegate Sub ButtonEventHandler(sender As Object, e As ButtonEventArgs)

    Public Class WindowsUIButtonCollection
        Inherits DevExpress.Utils.NotifyingCollection(Of IBaseButton)
        Friend Sub New(panel As WindowsUIButtonPanel)
            MyBase.New(AddressOf panel.Rebuild)
        End Sub
    End Class

    Public Class WindowsUIButtonPanel
        Inherits FlowLayoutPanel
        Public Event ButtonClick As ButtonEventHandler
        Public Event ButtonChecked As ButtonEventHandler
        Public Event ButtonUnchecked As ButtonEventHandler

        Public Sub New()
            Buttons = New WindowsUIButtonCollection(Me)
            WrapContents = False
        End Sub

        Public ReadOnly Property Buttons As WindowsUIButtonCollection
        ''' <summary>
        ''' ContentAlignment is only stored: buttons follow the panel's flow direction whatever its
        ''' value, unlike DevExpress, which places them by it.
        ''' </summary>
        Public Property ContentAlignment As ContentAlignment

        Friend Sub Rebuild()
            For Each c In Controls.Cast(Of Control).ToArray()
                c.Dispose()
            Next
            For Each b In Buttons.OfType(Of BaseButton)()
                b.Changed = AddressOf OnButtonChanged
                Dim c As Control
                If TypeOf b Is WindowsUISeparator Then
                    c = New Label With {.BorderStyle = BorderStyle.Fixed3D, .AutoSize = False, .Width = 2}
                Else
                    Dim k As New CheckBox With {.Appearance = Appearance.Button, .AutoCheck = False, .AutoSize = True,
                                                .TextAlign = Drawing.ContentAlignment.MiddleCenter}
                    Dim bt = b
                    AddHandler k.Click, Sub() OnButtonClick(bt)
                    c = k
                End If
                c.Tag = b
                Controls.Add(c)
                UpdateButton(b)
            Next
        End Sub

        ' The buttons take the panel's height.
        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            For Each c In Controls.Cast(Of Control)()
                c.MinimumSize = New Size(If(TypeOf c Is CheckBox, 60, 2), Math.Max(24, ClientSize.Height - 8))
            Next
            MyBase.OnLayout(e)
        End Sub

        Private Sub UpdateButton(b As BaseButton)
            For Each c In Controls.Cast(Of Control)()
                If c.Tag Is b Then
                    c.Visible = b.Visible
                    c.Enabled = b.Enabled
                    If TypeOf c Is CheckBox Then
                        c.Text = If(b.UseCaption, b.Caption, "")
                        CType(c, CheckBox).Checked = b.Checked AndAlso b.Style = ButtonStyle.CheckButton
                    End If
                End If
            Next
        End Sub

        Private Sub OnButtonClick(b As BaseButton)
            If Not b.Enabled Then Return
            If b.Style = ButtonStyle.CheckButton Then
                If b.GroupIndex >= 0 Then b.Checked = True Else b.Checked = Not b.Checked
            End If
            RaiseEvent ButtonClick(Me, New ButtonEventArgs(b))
        End Sub

        Private Sub OnButtonChanged(b As BaseButton, checkedChanged As Boolean)
            If Not Buttons.Contains(b) Then Return
            If checkedChanged AndAlso b.Checked AndAlso b.GroupIndex >= 0 AndAlso b.Style = ButtonStyle.CheckButton Then
                For Each o In Buttons.OfType(Of BaseButton)()
                    If o IsNot b AndAlso o.GroupIndex = b.GroupIndex Then o.Checked = False
                Next
            End If
            UpdateButton(b)
            If checkedChanged Then
                If b.Checked Then RaiseEvent ButtonChecked(Me, New ButtonEventArgs(b)) Else RaiseEvent ButtonUnchecked(Me, New ButtonEventArgs(b))
            End If
        End Sub
    End Class

End Namespace
