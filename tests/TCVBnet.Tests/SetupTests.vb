''' <summary>TCIC-MONITOR's Setup and Library menus, run against the card stand-in.</summary>
Module SetupTests

    ''' <summary>
    ''' Starts the program on the card at COM{port} and, once it polls, runs the steps in turn: each is called
    ''' between polling cycles until it returns True. The loop stops after the last step.
    ''' </summary>
    Function RunSteps(ByVal port As Integer, ByVal ParamArray steps() As Func(Of MDIGenForm, Boolean)) As MDIGenForm
        Dim i As Integer = 0
        Return StartOnCard(port, DialogResult.OK,
            Function(m)
                If m.Counter < 5 Then Return False
                If i < steps.Length AndAlso steps(i)(m) Then i += 1
                Return i = steps.Length
            End Function)
    End Function

    ''' <summary>Opens a setup menu as the user does; the form reads the card when it is activated.</summary>
    Function OpenMenu(ByVal handler As String) As Func(Of MDIGenForm, Boolean)
        Return Function(m)
                   CallPrivate(m, handler, Nothing, EventArgs.Empty)
                   CallPrivate(frmSetup, "FrmSetPoint_Activated", Nothing, EventArgs.Empty)
                   Return True
               End Function
    End Function

    ''' <summary>True once the open setup form has been filled from the card.</summary>
    Function Filled(ByVal m As MDIGenForm) As Boolean
        Return frmSetup.SetupFormAlreadyLoaded
    End Function

    Function SetupClosed(ByVal m As MDIGenForm) As Boolean
        Return frmSetup.IsDisposed
    End Function

    Public Sub TestCardAddressShowsAndChangesTheCardsAddress()
        StartCard(6)
        Dim shown As New List(Of String)
        RunSteps(6,
            AddressOf SetupAddressForm,
            Function(m) ShownAddress(shown),
            Function(m)
                frmSetup.cbxAddresColl.Text = "c"
                CallPrivate(frmSetup, "btnOKnewAddress_Click", Nothing, EventArgs.Empty)
                Return True
            End Function,
            AddressOf SetupClosed,
            AddressOf SetupAddressForm,
            Function(m) ShownAddress(shown))
        ' The address is read after the data line of the "<" that went out for ":a" has been dropped.
        AssertEqual("a,c", String.Join(",", shown), "addresses shown")
        AssertEqual("c", CardCommand(6, ":c", "z"), "the card's address")
    End Sub

    Private Function SetupAddressForm(ByVal m As MDIGenForm) As Boolean
        CallPrivate(m, "MenuCardAddress_Click", Nothing, EventArgs.Empty)
        Return True
    End Function

    Private Function ShownAddress(ByVal shown As List(Of String)) As Boolean
        If frmSetup.cbxAddresColl.Text = "" Then Return False
        shown.Add(frmSetup.cbxAddresColl.Text)
        Return True
    End Function
End Module
