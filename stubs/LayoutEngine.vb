' Stand-in for the layout engine that the sheets' designers use (AESC_LayoutEngine; RCDoors4a's
' designer called it VELTEZA_LayoutEngine): ScaleLayout moves and sizes the enabled controls in
' proportion when their form is resized.
Option Strict Off
Option Explicit On

Imports System.ComponentModel

Namespace AESC_LayoutEngine

    Public Enum ItemScaleMode
        ItemSizeAndLoc = 3
        TwipsPerPixelY = 4
    End Enum

    Public Class ScaleLayout
        Inherits Component
        Implements ISupportInitialize

        Private m_Enabled As New List(Of Control)
        Private m_Bounds As New Dictionary(Of Control, Rectangle)
        Private m_FontSizes As New Dictionary(Of Control, Single)
        Private m_Form As Form
        Private m_FormSize As Size

        Public DefaultScaleMode As ItemScaleMode = ItemScaleMode.ItemSizeAndLoc
        Public IsSPCForm As Boolean

        Public Sub New(ByVal Container As IContainer)
            Container.Add(Me)
        End Sub

        Public Sub SetEnabled(ByVal ctl As Control, ByVal bEnabled As Boolean)
            m_Enabled.Remove(ctl)
            If bEnabled Then m_Enabled.Add(ctl)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        ''' <summary>
        ''' The designed bounds are taken once the designer has set them.
        ''' </summary>
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            For Each ctl As Control In m_Enabled
                If TypeOf ctl Is Form Then
                    m_Form = CType(ctl, Form)
                Else
                    m_Bounds(ctl) = ctl.Bounds
                    m_FontSizes(ctl) = ctl.Font.Size
                End If
            Next
            If m_Form IsNot Nothing Then
                m_FormSize = m_Form.ClientSize
                AddHandler m_Form.Resize, AddressOf Form_Resize
            End If
        End Sub

        ''' <summary>
        ''' In TwipsPerPixelY mode the fonts also follow the height.
        ''' </summary>
        Private Sub Form_Resize(ByVal sender As Object, ByVal e As EventArgs)
            If m_Form.WindowState = FormWindowState.Minimized OrElse m_FormSize.Width = 0 OrElse m_FormSize.Height = 0 Then Exit Sub
            Dim dX As Double = m_Form.ClientSize.Width / m_FormSize.Width
            Dim dY As Double = m_Form.ClientSize.Height / m_FormSize.Height
            For Each kv As KeyValuePair(Of Control, Rectangle) In m_Bounds
                If kv.Key.Dock = DockStyle.None Then
                    kv.Key.Bounds = New Rectangle(CInt(kv.Value.X * dX), CInt(kv.Value.Y * dY), CInt(kv.Value.Width * dX), CInt(kv.Value.Height * dY))
                End If
                If DefaultScaleMode = ItemScaleMode.TwipsPerPixelY AndAlso dY > 0 Then
                    kv.Key.Font = New Font(kv.Key.Font.FontFamily, CSng(m_FontSizes(kv.Key) * dY), kv.Key.Font.Style)
                End If
            Next
        End Sub
    End Class

End Namespace
