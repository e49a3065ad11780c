''' <summary>
''' Lets the user browse the machine's performance counters and read one value. Form1_Load fills the
''' category list, picking a category fills the instance and counter lists, and the button builds a
''' PerformanceCounter from the three selections and shows its next value. The button relies on the
''' lists already filled by the two earlier handlers.
''' </summary>
Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub btnPerf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPerf.Click
        Dim objPerformanceCounter As System.Diagnostics.PerformanceCounter
        Dim strCategory As String

        ' An unselected box leaves its string as Nothing, so a missing category or counter
        ' surfaces as the exception caught below.
        If cboCategories.SelectedIndex >= 0 Then
            strCategory = cboCategories.Items(cboCategories.SelectedIndex)
        End If

        Dim strCounter As String

        If cboCounters.SelectedIndex >= 0 Then
            strCounter = cboCounters.Items(cboCounters.SelectedIndex)
        End If

        Dim strInstance As String

        If cboInstances.SelectedIndex >= 0 Then
            strInstance = cboInstances.Items(cboInstances.SelectedIndex)
        End If

        objPerformanceCounter = New System.Diagnostics.PerformanceCounter()

        Try
            objPerformanceCounter.CategoryName = strCategory
            objPerformanceCounter.CounterName = strCounter

            ' In Visual Basic, Nothing compares equal to "", so no instance is set when none is
            ' chosen, which single-instance categories need.
            If strInstance <> "" Then
                objPerformanceCounter.InstanceName = strInstance
            End If

            ' For rate-based counters NextValue needs two samples, so a single first read like
            ' this one can return 0.
            MsgBox(objPerformanceCounter.NextValue().ToString())
        Catch ex As Exception
            ' No category or counter chosen, or a counter that can't be read.
            MsgBox(ex.Message)
        Finally
            ' Close runs on success and failure alike, releasing the counter's resources.
            objPerformanceCounter.Close()
        End Try

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '' tömmer kombo listan
        Me.cboCategories.Items.Clear()

        Dim i As Integer

        '' hämtar kategori listan
        Dim arrCategories As System.Diagnostics.PerformanceCounterCategory() = System.Diagnostics.PerformanceCounterCategory.GetCategories()

        '' lägger till alla kategorier i listan
        For i = 0 To arrCategories.Length - 1
            ' Only the names are kept, and the button looks the category up again by name.
            Me.cboCategories.Items.Add(arrCategories(i).CategoryName)
        Next

    End Sub

    Private Sub cboCategories_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCategories.SelectedIndexChanged
        Dim arrInstanceNames() As String
        Dim i As Integer
        Dim arrCounters() As System.Diagnostics.PerformanceCounter

        Dim strCategory As String = cboCategories.Items(cboCategories.SelectedIndex)

        '' tömmer kombo listan
        Me.cboInstances.Items.Clear()

        '' hämtar instansnamnen
        arrInstanceNames = New System.Diagnostics.PerformanceCounterCategory(strCategory).GetInstanceNames()

        Dim objInstance As Object

        '' lägger till alla instanser i listan
        For i = 0 To arrInstanceNames.Length - 1
            Me.cboInstances.Items.Add(arrInstanceNames(i))
        Next

        '' tömmer kombo listan
        Me.cboCounters.Items.Clear()

        ' GetCounters on a multi-instance category needs an instance name, so the first listed
        ' instance supplies the counter names; with no instances the parameterless overload is
        ' used.
        If Me.cboInstances.Items.Count > 0 Then
            objInstance = Me.cboInstances.Items(0)
            '' hämtar räknarna
            arrCounters = New System.Diagnostics.PerformanceCounterCategory(strCategory).GetCounters(objInstance)
        Else
            '' hämtar räknarna
            arrCounters = New System.Diagnostics.PerformanceCounterCategory(strCategory).GetCounters()
        End If

        '' lägger till alla räknare i listan
        For i = 0 To arrCounters.Length - 1
            ' Only counter names are listed, and the button looks the counter up again by name.
            Me.cboCounters.Items.Add(arrCounters(i).CounterName)
        Next
    End Sub

End Class
