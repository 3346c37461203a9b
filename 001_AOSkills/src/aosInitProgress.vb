''' <summary>
''' Wraps a progress bar: sets its maximum, and each AOSInitStep advances one step and repaints bar
''' and form at once.
''' </summary>
Public NotInheritable Class aosInitProgress

    Property AOSInitMax() As Integer
        Get
            Return Me.pbAOSInit.Maximum
        End Get

        Set(ByVal value As Integer)
            Me.pbAOSInit.Maximum = value
        End Set
    End Property

    Sub AOSInitStep()
        Me.pbAOSInit.PerformStep()
        Me.pbAOSInit.Refresh()
        Me.Refresh()
    End Sub
End Class
