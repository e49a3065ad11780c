' Drives Form1 as a user does, on Mono's own performance counters.
Public Class Form1Tests

    ''' <summary>
    ''' Showing the form, rather than only constructing it, lets it run as it would on screen. Each
    ''' test disposes the form through its Using block.
    ''' </summary>
    Private Shared Function ShownForm() As PerfomanceCounters.Form1
        Dim form As New PerfomanceCounters.Form1()
        form.Show()
        Return form
    End Function

    Private Shared Function Combo(form As Form, name As String) As ComboBox
        ' The form's Controls collection is looked up by control name, and the result is converted
        ' to ComboBox without a cast. That conversion fails at run time if the named control is
        ' not a combo box.
        Return form.Controls(name)
    End Function

    Private Shared Function Texts(combo As ComboBox) As String()
        ' Cast(Of String) throws if any item is not a String, so these tests need the combos to
        ' hold plain strings.
        Return combo.Items.Cast(Of String)().ToArray()
    End Function

    ' Presses "Visa värde" and returns what its message box shows; a timer reads and closes the box
    ' while it is open (msgbox_text is where Mono's message box keeps its text).
    Private Shared Function PressButton(form As Form) As String
        Dim shown As String = Nothing
        ' The timer must be started before PerformClick, because the click blocks until the
        ' message box is closed. Its ticks still run while the box's modal loop pumps messages.
        Using timer As New Timer() With {.Interval = 100}
            AddHandler timer.Tick,
                Sub()
                    ' The box is found by its type name, since no public type is used to match it.
                    Dim box = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
                    If box IsNot Nothing Then
                        ' Stopping the timer first means later ticks neither read nor close any
                        ' other form.
                        timer.Stop()
                        shown = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)
                        box.Close()
                    End If
                End Sub
            timer.Start()
            DirectCast(form.Controls("btnPerf"), Button).PerformClick()
        End Using
        ' If no message box opened, no tick ever sets shown, so it comes back as Nothing.
        Return shown
    End Function

    <Fact>
    Public Sub StartListsEveryCategory()
        Using form = ShownForm()
            Dim categories = PerformanceCounterCategory.GetCategories().Select(Function(c) c.CategoryName)
            ' Assert.Equal compares the two sequences in order, so the combo must list categories
            ' in the same order as GetCategories.
            Assert.Equal(categories, Texts(Combo(form, "cboCategories")))
        End Using
    End Sub

    <Fact>
    Public Sub ChoosingACategoryListsItsInstancesAndTheFirstInstancesCounters()
        Using form = ShownForm()
            Combo(form, "cboCategories").SelectedItem = "Processor"
            Dim category As New PerformanceCounterCategory("Processor")
            Dim instances = Texts(Combo(form, "cboInstances"))
            Assert.Equal(category.GetInstanceNames(), instances)
            ' instances(0) throws if Processor reports no instances.
            Assert.Equal(category.GetCounters(instances(0)).Select(Function(c) c.CounterName), Texts(Combo(form, "cboCounters")))
        End Using
    End Sub

    <Fact>
    Public Sub ChoosingACategoryWithoutInstancesListsItsCounters()
        ' The category is created once and kept for later runs. As SingleInstance, it has no
        ' instance names.
        If Not PerformanceCounterCategory.Exists("PerfomanceCounters test") Then
            Dim counters As New CounterCreationDataCollection()
            counters.Add(New CounterCreationData("Items", "", PerformanceCounterType.NumberOfItems32))
            PerformanceCounterCategory.Create("PerfomanceCounters test", "", PerformanceCounterCategoryType.SingleInstance, counters)
        End If
        Using form = ShownForm()
            Combo(form, "cboCategories").SelectedItem = "PerfomanceCounters test"
            Assert.Empty(Combo(form, "cboInstances").Items)
            Assert.Equal({"Items"}, Texts(Combo(form, "cboCounters")))
        End Using
    End Sub

    <Fact>
    Public Sub VisaVärdeShowsASampleOfTheChosenCounterAndInstance()
        Using form = ShownForm()
            ' Nothing chosen: the error is shown, and the program goes on.
            Assert.Contains("categoryName", PressButton(form))

            ' No instance chosen: InstanceName stays unset.
            Combo(form, "cboCategories").SelectedItem = "Mono Memory"
            Combo(form, "cboCounters").SelectedItem = "Total Physical Memory"
            ' Double.Parse reads the text using the current culture's number format.
            Assert.True(Double.Parse(PressButton(form)) > 0)

            Combo(form, "cboCategories").SelectedItem = "Process"
            ' SelectedIndex 0 chooses the first instance listed for Process.
            Combo(form, "cboInstances").SelectedIndex = 0
            Combo(form, "cboCounters").SelectedItem = "Thread Count"
            Assert.True(Double.Parse(PressButton(form)) > 0)
        End Using
    End Sub

End Class
