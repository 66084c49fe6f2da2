Imports System.Windows.Forms
Imports BrimeDor.Office.Controls

''' <summary>003: the field controls that the save-as and mail-merge forms are built from.</summary>
Public Class ControlsTests
    Inherits StandInTests

    ''' <summary>Shows the control on a form, runs the check, and closes the form.</summary>
    Private Shared Sub OnForm(ByVal control As Control, ByVal check As Action)
        Using form As New Form()
            form.Controls.Add(control)
            form.Show()
            Application.DoEvents()
            check()
        End Using
    End Sub

    <Fact>
    Public Sub DropDownGivesTheKeyOfTheChosenItem()
        Dim dropDown As New DropDownFieldControl()
        OnForm(dropDown, Sub()
                             dropDown.AddItem(New DropDownFieldDataBoundValues With {.Key = "10", .Description = "Internal"})
                             dropDown.AddItem(New DropDownFieldDataBoundValues With {.Key = "100", .Description = "Resource"})
                             dropDown.ComboBox.SelectedIndex = 1
                             Assert.Equal("100", dropDown.SelectedKey)
                             Assert.Equal("Resource", dropDown.SelectedDescription)
                             dropDown.SelectedKey = "10"
                             Assert.Equal("Internal", dropDown.ComboBox.Text)
                         End Sub)
    End Sub

    <Fact>
    Public Sub DateFieldHoldsAndClearsADate()
        Dim dateField As New DateFieldControl With {.Mandatory = True}
        OnForm(dateField, Sub()
                              Assert.Null(dateField.Value)
                              Assert.False(dateField.MandatoryConditionFulfilled())
                              dateField.Value = New Date(2026, 12, 15)
                              Assert.Equal(New Date(2026, 12, 15), dateField.Value)
                              Assert.True(dateField.MandatoryConditionFulfilled())
                              dateField.Value = Nothing
                              Assert.Null(dateField.Value)
                          End Sub)
    End Sub

    <Fact>
    Public Sub MandatoryProviderMarksAnEmptyFieldUntilItIsFilled()
        Dim provider As New MandatoryProvider()
        Dim textField As New TextFieldControl With {.MandatoryProvider = provider, .MandatoryMessage = "Subject is mandatory"}
        OnForm(textField, Sub()
                              textField.Mandatory = True
                              Dim box As Control = textField.Controls.Find("TextBox", True).Single()
                              Assert.Equal("Subject is mandatory", provider.GetError(box))
                              box.Text = "Quotation"
                              Assert.Equal("", provider.GetError(box))
                          End Sub)
    End Sub

End Class
