' Stand-in for the Infragistics WinForms controls (commercial, not to be had here): the editors of
' Infragistics.Win.UltraWinEditors, built on their WinForms counterparts.
Imports System.ComponentModel

Namespace Infragistics.Win.UltraWinEditors

    ''' <summary>A text box; PasswordChar masks what is typed.</summary>
    Public Class UltraTextEditor
        Inherits TextBox
        Implements ISupportInitialize

        Private oAppearance As Appearance

        Public Property Appearance As Appearance
            Get
                Return oAppearance
            End Get
            Set(ByVal value As Appearance)
                oAppearance = value
                If value IsNot Nothing AndAlso Not value.ForeColor.IsEmpty Then Me.ForeColor = value.ForeColor
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class UltraCheckEditor
        Inherits CheckBox

        Public Shadows Property Appearance As Appearance
        Public Property BackColorInternal As Color
    End Class

    ''' <summary>A drop-down list that shows DisplayMember and keeps ValueMember of its DataSource.</summary>
    Public Class UltraComboEditor
        Inherits ComboBox
        Implements ISupportInitialize

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A date picker whose Value takes a date or anything that converts to one.</summary>
    Public Class UltraDateTimeEditor
        Inherits DateTimePicker
        Implements ISupportInitialize

        Public Sub New()
            Me.Format = DateTimePickerFormat.Short
        End Sub

        Public Shadows Property Value As Object
            Get
                Return MyBase.Value
            End Get
            Set(ByVal value As Object)
                MyBase.Value = CDate(value)
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
