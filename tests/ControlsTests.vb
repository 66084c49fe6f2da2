' Tests the field controls by hosting each one on a shown form through OnForm, so the checks run
' on a control that has been shown and laid out, and the form is disposed afterwards. Label clicks
' and mouse events are raised through Control's protected On methods by reflection in ClickLabel.
' Each test reads back a value from the control, the error text of a MandatoryProvider, or a child
' found by its name with Controls.Find.
Imports System.Windows.Forms
Imports BrimeDor.Office.Controls

''' <summary>003: the field controls that the save-as and mail-merge forms are built from.</summary>
Public Class ControlsTests
    Inherits StandInTests

    ''' <summary>Shows the control on a form, runs the check, and closes the form.</summary>
    Private Shared Sub OnForm(ByVal control As Control, ByVal check As Action)
        Using form As New Form()
            ' The control becomes a child of the form, so disposing the form at End Using disposes
            ' the control too.
            form.Controls.Add(control)
            form.Show()
            ' DoEvents handles the messages queued by Show, so the control is shown and laid out
            ' before check runs.
            Application.DoEvents()
            check()
        End Using
    End Sub

    <Fact>
    Public Sub DropDownGivesTheKeyOfTheChosenItem()
        Dim dropDown As New DropDownFieldControl()
        OnForm(dropDown, Sub()
                             ' Keys and descriptions differ, so the asserts can tell which one
                             ' each property returns.
                             dropDown.AddItem(New DropDownFieldDataBoundValues With {.Key = "10", .Description = "Internal"})
                             dropDown.AddItem(New DropDownFieldDataBoundValues With {.Key = "100", .Description = "Resource"})
                             ' Index 1 is the second item added, the one with key 100.
                             dropDown.ComboBox.SelectedIndex = 1
                             Assert.Equal("100", dropDown.SelectedKey)
                             Assert.Equal("Resource", dropDown.SelectedDescription)
                             ' Setting the key is expected to select the matching item, index 0,
                             ' which the combo box text then shows.
                             dropDown.SelectedKey = "10"
                             Assert.Equal("Internal", dropDown.ComboBox.Text)
                             ' An item whose only value is its key (a layout's static option) has no value of its own.
                             dropDown.AddItem(New DropDownFieldDataBoundValues With {.Key = "A", .Description = "Active", .Values = New List(Of Object) From {"A"}})
                             ' Index 2 is the third item, whose Values list holds only its own
                             ' key.
                             dropDown.ComboBox.SelectedIndex = 2
                             Assert.Null(dropDown.SelectedValue)
                             ' The choice emptied keeps the last one.
                             dropDown.ComboBox.SelectedIndex = -1
                             Assert.Equal("A", dropDown.SelectedKey)
                         End Sub)
    End Sub

    <Fact>
    Public Sub DateFieldHoldsAndClearsADate()
        ' Mandatory is set before the form shows, so the field starts empty and unfulfilled.
        Dim dateField As New DateFieldControl With {.Mandatory = True}
        OnForm(dateField, Sub()
                              Assert.Null(dateField.Value)
                              Assert.False(dateField.MandatoryConditionFulfilled())
                              dateField.Value = New Date(2026, 12, 15)
                              Assert.Equal(New Date(2026, 12, 15), dateField.Value)
                              Assert.True(dateField.MandatoryConditionFulfilled())
                              ' Assigning Nothing clears the date instead of keeping the last one.
                              dateField.Value = Nothing
                              Assert.Null(dateField.Value)
                          End Sub)
    End Sub

    <Fact>
    Public Sub MandatoryProviderMarksAnEmptyFieldUntilItIsFilled()
        Dim provider As New MandatoryProvider()
        ' The provider is attached here, and Mandatory is turned on only inside check, so
        ' switching it on is expected to set the error on the inner text box at once.
        Dim textField As New TextFieldControl With {.MandatoryProvider = provider, .MandatoryMessage = "Subject is mandatory"}
        OnForm(textField, Sub()
                              textField.Mandatory = True
                              ' Find searches every child level for the text box by its name, and
                              ' Single fails the test unless there is exactly one.
                              Dim box As Control = textField.Controls.Find("TextBox", True).Single()
                              Assert.Equal("Subject is mandatory", provider.GetError(box))
                              box.Text = "Quotation"
                              ' Filling the box is expected to clear the error to an empty string,
                              ' not Nothing.
                              Assert.Equal("", provider.GetError(box))
                          End Sub)
    End Sub

    <Fact>
    Public Sub BrowserFieldShowsTheDescriptionBesideItsButton()
        Dim provider As New MandatoryProvider()
        ' The mail-merge search form's sector, as its designer sets it up.
        Dim sector As New BrowserFieldControl With {.BrowserFieldLayout = BrowserFieldLayout.DescriptionButton, .Description = "", .MandatoryProvider = provider, .MandatoryMessage = "Sector is mandatory"}
        OnForm(sector, Sub()
                           ' Mandatory is switched on while the description is empty, so the
                           ' marker is expected at once.
                           sector.Mandatory = True
                           ' The text box is hidden in this layout: the marker goes on the button.
                           Dim button As Control = sector.Controls.Find("Button", True).Single()
                           Assert.Equal("Sector is mandatory", provider.GetError(button))
                           ' Setting a key and description fills the description label and is
                           ' expected to clear the error on the button.
                           sector.SetBrowseFieldValues("12", "Retail")
                           Assert.Equal("Retail", sector.Controls.Find("LabelDesc", True).Single().Text)
                           Assert.Equal("", provider.GetError(button))
                       End Sub)
    End Sub

    ''' <summary>Raises the label's event (Click, MouseHover, MouseLeave) as the user does.</summary>
    Private Shared Sub ClickLabel(ByVal label As Control, Optional ByVal mouseEvent As String = "Click")
        ' On plus the event name gives Control's protected raising method; reflection with the
        ' NonPublic and Instance flags calls it on the label with empty arguments, so the handlers
        ' the control attached run as for a real mouse event.
        GetType(Control).GetMethod("On" & mouseEvent, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(label, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub TagListsRemoveAClickedTagOnceByItsName()
        ' The corporate tags of the save-as form: a value for each tag, a value beyond the last tag ignored.
        Dim corporate As New TagManagerControl() With {.ShowTagsWithRemoveButton = True}
        ' Collects each name passed to TagRemoving, so the test can see the event fired just once.
        Dim removing As New List(Of String)
        AddHandler corporate.TagRemoving, Sub(name, e) removing.Add(name)
        OnForm(corporate, Sub()
                              ' Three values for two tags: the third has no tag, so the value list
                              ' is expected to be 1,2.
                              corporate.AddTags({"Urgent", "Legal"}, {"1", "2", "3"})
                              Assert.Equal("1,2", corporate.GetTagsValueList)
                              ' The remove label is found by the tag's name plus _delete.
                              Dim remove As Label = corporate.Controls.Find("Urgent_delete", True).OfType(Of Label)().Single()
                              ' The "(x)" of a remove button in text form stays text under the mouse.
                              ClickLabel(remove, "MouseHover")
                              ClickLabel(remove, "MouseLeave")
                              Assert.Null(remove.Image)
                              ClickLabel(remove)
                              ' One event for the one click shows the tag is not removed twice.
                              Assert.Equal({"Urgent"}, removing)
                              Assert.Equal("Legal", corporate.GetTagsList)
                              ' The labels of the list before are let go.
                              Assert.True(remove.IsDisposed)
                          End Sub)
        ' The tags to use of the save-as form.
        Dim toUse As New CurveTagListControl()
        Dim removed As New List(Of String)
        AddHandler toUse.TagRemoved, Sub(name) removed.Add(name)
        OnForm(toUse, Sub()
                          toUse.AddTag({"Offer"})
                          ' On this control the tag's label carries the tag itself as its name,
                          ' and clicking it removes the tag.
                          ClickLabel(toUse.Controls.Find("Offer", True).Single())
                          Assert.Equal({"Offer"}, removed)
                          Assert.Equal(0, toUse.TagsCount)
                      End Sub)
    End Sub

    <Fact>
    Public Sub OptionFieldKeepsTheOrderOfItsOptionsWhenItsGapChanges()
        Dim saveAs As New OptionFieldControl()
        OnForm(saveAs, Sub()
                           saveAs.AddOption("OptAttachment", "Attachment")
                           saveAs.AddOption("OptPage", "Page")
                           ' Option 0 is selected before the gap changes, so if the layout
                           ' reordered the options the selected value read back would differ.
                           saveAs.SelectedValue = 0
                           saveAs.GapBetweenControls = 8
                           Assert.Equal(0, saveAs.SelectedValue)
                       End Sub)
    End Sub

    <Fact>
    Public Sub AttachmentListShowsEachFileByItsNameAndSize()
        ' The save-as form's list, as its designer sets it up.
        Dim attachments As New AttachmentControl() With {.ShowFileNameFullPath = False}
        Dim offer As String = Path.Combine(Path.GetTempPath(), "Offer.txt")
        File.WriteAllText(offer, "Offer")
        OnForm(attachments, Sub()
                                ' The file is open in a program that reads it.
                                Using reader As New FileStream(offer, FileMode.Open, FileAccess.Read, FileShare.Read)
                                    attachments.AddAttachment(offer)
                                End Using
                                ' Row 0 is the attachment just added.
                                Dim row As DataGridViewRow = DirectCast(attachments.Controls.Find("_attachment", True).Single(), DataGridView).Rows(0)
                                Assert.Equal("Offer.txt", row.Cells("FileName").FormattedValue)
                                ' The file holds five characters written as text, one byte each,
                                ' so its size reads 5 bytes.
                                Assert.Equal("5 bytes", row.Cells("Size").FormattedValue)
                                ' 25 times 1024 cubed bytes is 25 GB in binary units, shown after
                                ' a slash as the total.
                                attachments.TotalAvailableSize = 25L * 1024 * 1024 * 1024
                                Assert.Equal("/ 25 GB", attachments.Controls.Find("_totalSize", True).Single().Text)
                            End Sub)
    End Sub

    <Fact>
    Public Sub AttachmentListIgnoresTheDeletionOfAnAttachmentItDoesNotHold()
        Dim attachments As New AttachmentControl()
        ' A new Guid matches no attachment, so the test passes only if DeleteAttachment returns
        ' without throwing.
        OnForm(attachments, Sub() attachments.DeleteAttachment(Guid.NewGuid()))
    End Sub

End Class
