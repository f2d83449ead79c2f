' Stand-in for the parts of Microsoft.VisualBasic.Compatibility.VB6 (the VB6 compatibility
' library, which is not on this machine nor served) that SPC2011 calls: LabelArray and GetPath.
Option Strict Off
Option Explicit On

Imports System.ComponentModel

Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public Module Support
        ''' <summary>
        ''' The program's folder.
        ''' </summary>
        Public Function GetPath() As String
            Return AppDomain.CurrentDomain.BaseDirectory
        End Function
    End Module

    ''' <summary>
    ''' A VB6 control array of labels: each label is held under its index.
    ''' </summary>
    Public Class LabelArray
        Inherits Component
        Implements ISupportInitialize

        Private m_Labels As New Dictionary(Of Short, Label)

        Public Sub New(ByVal Container As IContainer)
            Container.Add(Me)
        End Sub

        Public Sub SetIndex(ByVal o As Label, ByVal Index As Short)
            m_Labels(Index) = o
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
