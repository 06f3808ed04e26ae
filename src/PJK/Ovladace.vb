Namespace PJControls

    ''' <summary>
    ''' Button of the main window with the look properties the designer sets. The border colour and
    ''' size go to the flat border; the rounding and shadow values are kept for the look only.
    ''' </summary>
    Public Class PJButton
        Inherits Button

        Public Property Radius As Integer
        Public Property Shadow As Boolean
        Public Property StartShadow As Integer
        Public Property EndShadow As Integer
        Public Property TopShadow As Integer
        Public Property BottomShadow As Integer

        Public Property NewBorderColor As Color
            Get
                Return FlatAppearance.BorderColor
            End Get
            Set(value As Color)
                FlatAppearance.BorderColor = value
            End Set
        End Property

        Public Property NewBorderSize As Integer
            Get
                Return FlatAppearance.BorderSize
            End Get
            Set(value As Integer)
                FlatAppearance.BorderSize = value
            End Set
        End Property
    End Class

    Public Class PJTextBox
        Inherits TextBox

        Public Property Radius As Integer
        Public Property Shadow As Boolean
        Public Property StartShadow As Integer
        Public Property EndShadow As Integer
        Public Property TopShadow As Integer
        Public Property BottomShadow As Integer
        Public Property NewBorderColor As Color
    End Class

    Public Class PJComboBox
        Inherits ComboBox

        Public Property Radius As Integer
        Public Property Shadow As Boolean
        Public Property StartShadow As Integer
        Public Property EndShadow As Integer
        Public Property TopShadow As Integer
        Public Property BottomShadow As Integer
        Public Property NewBorderColor As Color
        Public Property NewButtonColor As Color
    End Class

    ''' <summary>
    ''' Number box for row and column numbers. MinValue is the lower bound; the upper bound is the
    ''' largest Integer, so any row or column number of a file fits.
    ''' </summary>
    Public Class PJNumericUpDown
        Inherits NumericUpDown

        Public Property Radius As Integer
        Public Property Shadow As Boolean
        Public Property StartShadow As Integer
        Public Property EndShadow As Integer
        Public Property TopShadow As Integer
        Public Property BottomShadow As Integer
        Public Property NewBorderColor As Color
        Public Property PaddingLeft As Integer

        Public Sub New()
            Maximum = Integer.MaxValue
        End Sub

        ' Mono takes a typed number only on Enter; leaving the box takes it too, as under Windows.
        Protected Overrides Sub OnLeave(e As EventArgs)
            ValidateEditText()
            MyBase.OnLeave(e)
        End Sub

        Public Property MinValue As Integer
            Get
                Return CInt(Minimum)
            End Get
            Set(value As Integer)
                Minimum = value
            End Set
        End Property
    End Class

End Namespace
