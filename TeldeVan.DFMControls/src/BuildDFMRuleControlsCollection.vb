''' <summary>
''' Builds the rule controls of a rule set. Every DFMUserControl of this assembly names in its
''' designer Tag the key of the rule sets it serves, e.g. "Common.Standard", "DFM.Test" or
''' "RB Design.Common".
''' </summary>
Public Class BuildDFMRuleControlsCollection

    ''' <summary>
    ''' Returns the controls whose Tag is one of cstrKeys, grouped in the order of the keys, so
    ''' the controls of the first (most specific) key come first and are the first found by name.
    ''' Within one key the controls follow their class names. The Tag is set in
    ''' InitializeComponent, so each control is created to read it; those not returned are
    ''' disposed.
    ''' </summary>
    Public Function ReturnDFMRuleControls(ByVal cstrKeys As Collection(Of String)) As Collection(Of DFMUserControl)
        Dim colDFMRuleControls As New Collection(Of DFMUserControl)
        Dim colAllDFMUserControls As New Collection(Of DFMUserControl)

        For Each typControl As Type In GetType(DFMUserControl).Assembly.GetTypes().OrderBy(Function(typ) typ.Name)
            If typControl.IsSubclassOf(GetType(DFMUserControl)) AndAlso Not typControl.IsAbstract Then
                colAllDFMUserControls.Add(CType(Activator.CreateInstance(typControl), DFMUserControl))
            End If
        Next

        For Each strKey As String In cstrKeys
            For Each objDFMUserControl As DFMUserControl In colAllDFMUserControls
                If CStr(objDFMUserControl.Tag) = strKey Then
                    colDFMRuleControls.Add(objDFMUserControl)
                End If
            Next
        Next

        For Each objDFMUserControl As DFMUserControl In colAllDFMUserControls
            If Not colDFMRuleControls.Contains(objDFMUserControl) Then
                objDFMUserControl.Dispose()
            End If
        Next

        Return colDFMRuleControls
    End Function

End Class
