Public Class frmNumpad

    Protected Overrides ReadOnly Property CreateParams As System.Windows.Forms.CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            If Me.DesignMode Then Return cp
            'The following settings make it so
            ' 1. the form stays on top
            ' 2. clicking on the form doesn't cause
            '    its owner to lose activation

            cp.ExStyle = cp.ExStyle Or &H8 'WS_EX_TOPMOST
            ' The keypad never takes activation, so the typed keys reach the focused window below
            ' it.
            cp.ExStyle = cp.ExStyle Or &H8000000 'WS_EX_NOACTIVATE
            Return cp
        End Get
    End Property
End Class
