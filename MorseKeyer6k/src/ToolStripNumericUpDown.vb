''' <summary>A NumericUpDown that stands in a ToolStrip.</summary>
Public Class ToolStripNumericUpDown
    Inherits ToolStripControlHost

    ''' <summary>
    ''' Raised with this host as the sender rather than the inner NumericUpDown, so handlers receive
    ''' the ToolStrip item.
    ''' </summary>
    Public Event ValueChanged As EventHandler

    Public Sub New()
        ' A 45-pixel minimum width stops the hosted control from collapsing; the zero height
        ' leaves the height unconstrained.
        MyBase.New(New NumericUpDown With {.MinimumSize = New Size(45, 0)})
        ' The forwarding lambda passes the original EventArgs through unchanged.
        AddHandler NumericUpDown.ValueChanged, Sub(sender, e) RaiseEvent ValueChanged(Me, e)
    End Sub

    Public ReadOnly Property NumericUpDown As NumericUpDown
        Get
            ' Control is the NumericUpDown given to the base constructor, so this cast cannot
            ' fail.
            Return CType(Control, NumericUpDown)
        End Get
    End Property

    Public Property Minimum As Decimal
        Get
            Return NumericUpDown.Minimum
        End Get
        Set(value As Decimal)
            NumericUpDown.Minimum = value
        End Set
    End Property

    Public Property Maximum As Decimal
        Get
            Return NumericUpDown.Maximum
        End Get
        Set(value As Decimal)
            NumericUpDown.Maximum = value
        End Set
    End Property

    Public Property Value As Decimal
        Get
            Return NumericUpDown.Value
        End Get
        Set(value As Decimal)
            ' NumericUpDown throws for values outside Minimum..Maximum, so set the range before
            ' the value.
            NumericUpDown.Value = value
        End Set
    End Property

End Class
