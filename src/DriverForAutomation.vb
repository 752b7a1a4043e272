' Wraps a single ChromeDriver session behind small helpers that find page elements by id, name,
' CSS selector, class, tag or XPath and then click them, type into them, pick dropdown options or
' read their text. The constructor first runs the same cleanup as DisposeForDriver, then starts a
' hidden chromedriver service and opens Chrome. Every helper after that works through the shared
' driver field. Most helpers use On Error Resume Next, so a missing element or failed action is
' skipped and the Integer result stays 0. DisposeForDriver, DisposeForDriverAsync or QuitForDriver
' end the session and kill chromedriver processes.
Imports OpenQA.Selenium
Imports OpenQA.Selenium.Chrome
Imports OpenQA.Selenium.Firefox
Imports OpenQA.Selenium.Support.UI
Imports System.IO
Imports System.Runtime.InteropServices

''' <summary>
''' Holds one browser session at a time; the services and driver fields are replaced only by the
''' constructor and released by the dispose and quit methods.
''' </summary>
Public Class DriverForAutomation
    ''' <summary>
    ''' This initial service is disposed by the constructor's cleanup and then replaced by a fresh
    ''' one before the browser is started.
    ''' </summary>
    Private services As ChromeDriverService = ChromeDriverService.CreateDefaultService(Application.StartupPath, "chromedriver.exe")
    Private options As New ChromeOptions()
    Private driver As ChromeDriver = Nothing
    Public Sub New()
        ' Runs while driver is still Nothing, so Close and Quit fail inside their own Try blocks.
        ' The call still removes leftover scoped_dir folders, kills every process named
        ' chromedriver and disposes the field-initialised service.
        DisposeForDriver()
        services = ChromeDriverService.CreateDefaultService(Application.StartupPath, "chromedriver.exe")
        services.HideCommandPromptWindow = True

        options.AddExcludedArgument("ignore-certifcate-errors")
        options.AddArgument("--remote-allow-origins=*")
        options.AddExcludedArgument("enable-automation")
        ' The TimeSpan of (0, 0, 100) is a 100-second limit for each command sent to chromedriver.
        driver = New ChromeDriver(services, options, New TimeSpan(0, 0, 100))
    End Sub
    Public Sub BringToFront()
        On Error Resume Next
        ' Switches to the first open window handle; if no session or window exists, the error is
        ' ignored.
        Me.driver.SwitchTo.Window(driver.WindowHandles(0))
    End Sub
    ' Define the enumeration
    Public Enum LoginInputType
        LoginID
        Password
    End Enum
    Public Function IsPageLoadedSuccessfully() As Boolean
        Try
            ' The script's string result is compared with "complete", so "loading" or
            ' "interactive" gives False.
            Return Me.driver.ExecuteScript("return document.readyState").Equals("complete")
        Catch ex As Exception
            ' Any failure, such as no live session, counts as loaded, so callers polling this
            ' method stop waiting instead of looping.
            Return True
        End Try
    End Function
    Public Function EnableFlutterAccess()
        ' The script walks every element in the page and clicks only the first one whose
        ' aria-label is exactly "Enable accessibility".
        Dim script As String = "
            const allElements = document.querySelectorAll('*');
            for (let el of allElements) {
                if (el.getAttribute('aria-label') === 'Enable accessibility') {
                    el.click();
                    break;
                }
            }"

        Return Me.driver.ExecuteScript(script)
    End Function
    Public Sub SetLoginPageInputTagValueByType(ValueType As LoginInputType, strValue As String)
        ' Scans all input tags in page order and types into the first one whose aria-label
        ' contains the prompt text for the requested type.
        Dim input_elements As IReadOnlyCollection(Of IWebElement) = Me.driver.FindElements(By.TagName("input"))
        Dim i As Integer = 1
        For Each inputElement As IWebElement In input_elements
            ' Appending "" turns a missing aria-label (Nothing) into an empty string, so Contains
            ' does not throw on inputs without the attribute.
            If ValueType = LoginInputType.LoginID And (inputElement.GetAttribute("aria-label") & "").Contains("Enter Your User ID") Then
                inputElement.SendKeys(strValue)
                Exit For
            ElseIf ValueType = LoginInputType.Password And (inputElement.GetAttribute("aria-label") & "").Contains("Enter Your Password") Then
                inputElement.SendKeys(strValue)
                Exit For
            End If
            i = i + 1
        Next
    End Sub
    ''' <summary>
    ''' Each cleanup step sits in its own Try, so a failure in one step never stops the later steps.
    ''' </summary>
    Public Function DisposeForDriver() As Task
        Try
            DeleteScopeDirectory()
        Catch ex As Exception
        End Try
        Try
            Me.driver.Close()
        Catch ec As Exception
        End Try
        Try
            Me.driver.Quit()
        Catch ec As Exception
        End Try
        ' Kills every process named chromedriver on the machine, not only the one this instance
        ' started.
        For Each _chromedriverInstance As Process In Process.GetProcessesByName("chromedriver")
            Try
                _chromedriverInstance.Kill()
            Catch ec As Exception
            End Try
        Next
        Try
            Me.services.Dispose()
        Catch ec As Exception
        End Try
    End Function
    Private Sub DeleteScopeDirectory()
        Try
            Dim tempDirectory As String = IO.Path.GetTempPath()
            ' Searches the temp folder and all its subfolders for directories whose names begin
            ' with scoped_dir. An error while listing them ends the sweep before anything is
            ' deleted.
            Dim scopeDirectories As String() = IO.Directory.GetDirectories(tempDirectory, "scoped_dir*", IO.SearchOption.AllDirectories)
            For Each dir2Delete As String In scopeDirectories
                Try
                    ' Deletes each match recursively; a folder that is locked or already gone is
                    ' skipped and the loop moves on.
                    IO.Directory.Delete(dir2Delete, True)
                Catch ex As Exception
                    Dim msg As String = ex.Message
                End Try
            Next
        Catch ex As Exception
            Dim msg1 As String = ex.Message
        End Try
    End Sub


    Public Function CheckForControlByXpath(ElementName As String) As Boolean
        On Error Resume Next
        ' If FindElement throws, mElement stays Nothing and the function returns False. A found
        ' element returns True even when its text is empty.
        Dim mElement As IWebElement = Me.driver.FindElement(By.XPath(ElementName))
        If Not mElement Is Nothing Then Return True
        Return False
    End Function
    Public Function CheckForControlById(ElementName As String) As Boolean
        On Error Resume Next
        Dim mElement As IWebElement = Me.driver.FindElement(By.Id(ElementName))
        ' Unlike the XPath check, an element found by id whose visible text is empty also returns
        ' False.
        If mElement IsNot Nothing AndAlso mElement.Text <> "" Then Return True
        Return False
    End Function
    Public Function CheckForControl(ElementName As String) As Boolean
        On Error Resume Next
        Dim mElement As IWebElement = Me.driver.FindElement(By.CssSelector(ElementName))
        If mElement IsNot Nothing AndAlso mElement.Text <> "" Then Return True
        Return False
    End Function
    Public Function ClickElementFromMulti(ElementName As String, Value2Check As String) As Integer
        On Error Resume Next
        Dim ListOfItems = driver.FindElements(By.CssSelector(ElementName))
        For Each item In ListOfItems
            ' Matches text exactly. Continue For keeps scanning, so every element with that text
            ' is clicked, not only the first.
            If item.Text = Value2Check Then
                item.Click()
                Continue For
            End If
        Next
    End Function
    Public Function ClickElementFromMultiContains(ElementName As String, Value2Check As String) As Integer
        On Error Resume Next
        ' Clicks the first element matching ElementName whose text contains Value2Check.
        Dim ListOfItems = driver.FindElements(By.CssSelector(ElementName))
        For Each item In ListOfItems
            If item.Text.Contains(Value2Check) Then
                item.Click()
                Return 0
            End If
        Next
    End Function
    Public Function PerformXPathOnMulti(ElementName As String) As Integer
        On Error Resume Next
        Dim ListOfItems = driver.FindElements(By.XPath(ElementName))
        For Each item In ListOfItems
            ' Clicks every match except one whose text is exactly "logout". The comparison is
            ' case-sensitive, so "Logout" is still clicked.
            If item.Text <> "logout" Then
                item.Click()
                Continue For
            End If
        Next
    End Function
    Public Function PerformXPath(ElementName As String) As Integer
        On Error Resume Next
        Dim WebElement As IWebElement = driver.FindElement(By.XPath(ElementName))
        WebElement.Click()
    End Function
    Public Function PerformXPathSendKey(ElementName As String, Value As String) As Integer
        On Error Resume Next
        Dim WebElement As IWebElement = driver.FindElement(By.XPath(ElementName))
        WebElement.SendKeys(Value)
    End Function
    Public Function PerformsendKeysById(ElementName As String, ElementValue As String) As Integer
        On Error Resume Next
        ' FindElements returns every element carrying this id, and the same keys are sent to each
        ' of them.
        Dim WebElement = Me.driver.FindElements(By.Id(ElementName))
        For Each selectedItem In WebElement
            selectedItem.SendKeys(ElementValue)
        Next
        Return 0
    End Function
    Public Function PerformsendKeysByName(ElementName As String, ElementValue As String) As Integer
        On Error Resume Next
        Dim WebElement = Me.driver.FindElements(By.Name(ElementName))
        For Each selectedItem In WebElement
            selectedItem.SendKeys(ElementValue)
        Next
        Return 0
    End Function

    Public Function PerformDropdownselectByIndexById(ElementName As String, ElementValue As Integer) As Integer
        On Error Resume Next
        Dim WebElement As IWebElement = Me.driver.FindElement(By.Id(ElementName))
        ' Constructing SelectElement throws for anything that is not a select tag, and that error
        ' is swallowed like a missing element.
        Dim DropDownSelect As New SelectElement(WebElement)
        DropDownSelect.SelectByIndex(ElementValue)
    End Function
    Public Function PerformDropdownselectByIndexByName(ElementName As String, ElementValue As Integer) As Integer
        On Error Resume Next
        Dim WebElement As IWebElement = Me.driver.FindElement(By.Name(ElementName))
        Dim DropDownSelect As New SelectElement(WebElement)
        DropDownSelect.SelectByIndex(ElementValue)
    End Function
    Public Function PerformDropdownselectByValueById(ElementName As String, ElementValue As String) As Integer
        On Error Resume Next
        Dim WebElement As IWebElement = Me.driver.FindElement(By.Id(ElementName))
        Dim DropDownSelect As New SelectElement(WebElement)
        DropDownSelect.SelectByValue(ElementValue)
    End Function
    Public Function PerformDropdownselectByValueByName(ElementName As String, ElementValue As String) As Integer
        On Error Resume Next
        Dim WebElement As IWebElement = Me.driver.FindElement(By.Name(ElementName))
        Dim DropDownSelect As New SelectElement(WebElement)
        DropDownSelect.SelectByValue(ElementValue)
    End Function
    Public Function PerformDropdownselectByTextById(ElementName As String, ElementValue As String) As Integer
        On Error Resume Next
        Dim WebElement As IWebElement = Me.driver.FindElement(By.Id(ElementName))
        Dim DropDownSelect As New SelectElement(WebElement)
        DropDownSelect.SelectByText(ElementValue)
    End Function
    Public Function PerformDropdownselectByTextByName(ElementName As String, ElementValue As String) As Integer
        On Error Resume Next
        Dim WebElement As IWebElement = Me.driver.FindElement(By.Name(ElementName))
        Dim DropDownSelect As New SelectElement(WebElement)
        DropDownSelect.SelectByText(ElementValue)
    End Function

    ''' <summary>
    ''' Tries id first and falls back to name only when no element has that id. The caller gets
    ''' Nothing when neither matches and must check for it.
    ''' </summary>
    Public Function getListofElementsbyIdOrName(Element As String) As IList(Of IWebElement)
        On Error Resume Next
        Dim Wc = Me.driver.FindElements(By.Id(Element))
        If Wc.Count > 0 Then
            Return Wc
        Else
            Wc = Me.driver.FindElements(By.Name(Element))
            If Wc.Count > 0 Then
                Return Wc
            Else
                Return Nothing
            End If
        End If
    End Function
    Public Function PerformDropdownUsingWebElement(wElement As IWebElement, Value2Set As String, typeToSet As String) As Integer
        On Error Resume Next
        Dim DropDownSelect As SelectElement = Nothing
        ' If the constructor throws, execution resumes with DropDownSelect still Nothing, and the
        ' check below skips the selection.
        DropDownSelect = New SelectElement(wElement)
        If Not IsNothing(DropDownSelect) Then
            ' typeToSet is matched case-sensitively against "Text", "Value" and "Index". Any other
            ' string selects nothing but still returns 0.
            If typeToSet = "Text" Then
                DropDownSelect.SelectByText(Value2Set)
            ElseIf typeToSet = "Value" Then
                DropDownSelect.SelectByValue(Value2Set)
            ElseIf typeToSet = "Index" Then
                ' Value2Set is converted implicitly to an Integer here, so "2" selects the third
                ' option (the index is zero-based).
                DropDownSelect.SelectByIndex(Value2Set)
            End If
        End If
        Return 0
    End Function
    Public Function PerformRadioClickById(ElementName As String) As Integer
        On Error Resume Next
        Dim WebElement As IWebElement = Me.driver.FindElement(By.Id(ElementName))
        WebElement.Click()
        Return 0
    End Function
    Public Function PerformRadioClickByName(ElementName As String) As Integer
        On Error Resume Next
        Dim WebElement As IWebElement = Me.driver.FindElement(By.Name(ElementName))
        WebElement.Click()
        Return 0
    End Function
    Public Function PerformButtonClickById(ElementName As String) As Integer
        On Error Resume Next
        Dim WebElement As IWebElement = Me.driver.FindElement(By.Id(ElementName))
        WebElement.Click()
        Return 0
    End Function
    Public Function PerformButtonClickByName(ElementName As String) As Integer
        On Error Resume Next
        Dim WebElement As IWebElement = Me.driver.FindElement(By.Name(ElementName))
        WebElement.Click()
        Return 0
    End Function
    Public Function Navigate(Url As String) As Integer
        On Error Resume Next
        Me.driver.Navigate.GoToUrl(Url)
        Return 0
    End Function
    Public Function Url() As String
        Try
            ' A session with no SessionId yields "" rather than an error, and so does any failure
            ' while reading the address.
            If Me.driver.SessionId Is Nothing Then
                Return ""
            End If
            Me.driver.ToString()
            Return Me.driver.Url()
        Catch ex As Exception
            Return ""
        End Try
    End Function
    Public Function PerformScript(Script As String) As Integer
        On Error Resume Next
        ' Runs the script for its side effects only; any value it returns is discarded.
        Dim js As IJavaScriptExecutor = Me.driver
        js.ExecuteScript(Script)
    End Function

    ''' <summary>
    ''' Nothing here is caught, so any failure reaches the caller. The driver processes are killed
    ''' after Close and Quit are sent.
    ''' </summary>
    Public Sub QuitForDriver()
        If Not Me.driver Is Nothing Then
            Me.driver.Close()
            Me.driver.Quit()
        End If
        For Each _chromedriverInstance As Process In Process.GetProcessesByName("chromedriver")
            _chromedriverInstance.Kill()
        Next
    End Sub

    Public Function ClickOnCssClassLink(CssClass As String) As Integer
        On Error Resume Next
        ' Picks the first element carrying this class name and clicks it.
        Dim webElement As IWebElement = Me.driver.FindElementByClassName(CssClass)
        webElement.Click()
    End Function
    Public Function PerformLinkByCssSelector(value2Search As String) As Integer
        On Error Resume Next
        Dim WebElement As IWebElement = Me.driver.FindElement(By.CssSelector(value2Search))
        WebElement.Click()
    End Function

    Public Function SwitchToTab(tab As Integer) As Integer
        On Error Resume Next
        ' tab is a zero-based index into the open window handles, so 1 is the second tab. An index
        ' out of range is ignored and the current window stays active.
        Dim newWindow = driver.WindowHandles.Item(tab).ToString()
        driver.SwitchTo.Window(newWindow)
    End Function


    Public Function GetHtmlDocumentByxPath(Element As String) As List(Of IWebElement)
        On Error Resume Next
        ' If the lookup fails, listOfdocuments stays Nothing, the ToList call fails too, and the
        ' function returns Nothing.
        Dim listOfdocuments As IList(Of IWebElement) = Me.driver.FindElements(By.XPath(Element))
        Return listOfdocuments.ToList()
    End Function
    Public Function GetHtmlDocumentFromMulti(WELEMENT As IWebElement) As String
        If WELEMENT IsNot Nothing Then
            ' innerHTML returns the element's inner markup without its own tag; a Nothing element
            ' returns Nothing.
            Return WELEMENT.GetAttribute("innerHTML")
        Else
            Return Nothing
        End If
    End Function
    Public Function GetHtmlDocuments(Element As String) As IList(Of IWebElement)
        Dim listOfdocuments As IList(Of IWebElement) = Me.driver.FindElements(By.TagName(Element))
        ' The list is returned only when more than one element has the tag. A single match, such
        ' as one table, gives Nothing, just as no match does.
        If listOfdocuments.Count > 1 Then
            Return listOfdocuments
        End If
        Return Nothing
    End Function
    Public Function GetTextById(ElementId As String) As String
        ' FindElement throws when no element matches rather than returning Nothing, so with no
        ' error handling here a missing id raises to the caller.
        Dim mElement As IWebElement = Me.driver.FindElement(By.Id(ElementId))
        If Not mElement Is Nothing Then
            Return mElement.Text
        End If
        Return ""
    End Function
    Public Function GetTextByClassName(strClassName As String) As String
        Dim mElement As IWebElement = Me.driver.FindElementByClassName(strClassName)
        If Not mElement Is Nothing Then
            Return mElement.Text
        End If
        Return ""
    End Function
    Public Function GetInnerTextbyId(ElementId As String) As String
        Dim mElement As IWebElement = Me.driver.FindElement(By.Id(ElementId))
        If Not mElement Is Nothing Then
            ' innerText is read as an attribute, so it can include text the Text property leaves
            ' out, such as content of hidden children.
            Return mElement.GetAttribute("innerText")
        End If
        Return ""
    End Function
    Public Function CheckForControlByTagName(Element As String) As Boolean
        ' The first element with this tag decides the result. With no match, FindElement throws to
        ' the caller.
        Dim mElement As IWebElement = Me.driver.FindElement(By.TagName(Element))
        If mElement.Text <> "" Then Return True
        Return False
    End Function
    Public Function GetCountofPages(listofWebElement2Search As IList(Of IWebElement), xpathstring As String) As Integer
        ' Returns the count from the first element whose XPath search finds anything. For example,
        ' if the first container finds 0 items and the second finds 5, the result is 5. An XPath
        ' starting with // searches the whole page from any element, while one starting with .//
        ' stays inside it.
        For Each webElement In listofWebElement2Search
            Dim paginationsItems = webElement.FindElements(By.XPath(xpathstring))
            If paginationsItems IsNot Nothing AndAlso paginationsItems.Count > 0 Then
                Return paginationsItems.Count
            End If
        Next
        Return 0
    End Function
    Public Function GetPaginationItems(listofelements As IList(Of IWebElement), xpathString As String) As IList(Of IWebElement)
        For Each webElement In listofelements
            ' Uses the same search as GetCountofPages but returns the matched items themselves, or
            ' Nothing when no element yields a match.
            Dim paginationsItems = webElement.FindElements(By.XPath(xpathString))
            If paginationsItems IsNot Nothing AndAlso paginationsItems.Count > 0 Then
                Return paginationsItems
            End If
        Next
        Return Nothing
    End Function
    Public Function GetCountByxPath(Element As String) As Integer
        On Error Resume Next
        ' If FindElements fails, the Count call fails too and the function returns 0.
        Dim listOfdocuments As IList(Of IWebElement) = Me.driver.FindElements(By.XPath(Element))
        Return listOfdocuments.Count
    End Function
    Public Sub PerformClickByCssClass(Element As String)
        On Error Resume Next
        Dim WebElement As IWebElement = Me.driver.FindElement(By.ClassName(Element))
        WebElement.Click()
    End Sub
    Public Async Function DisposeForDriverAsync() As Task
        ' The short delay returns control to the caller at this Await; the cleanup below then runs
        ' in the continuation.
        Await Task.Delay(10)
        Try
            DeleteScopeDirectory()
        Catch ex As Exception
        End Try
        Try
            ' Unlike DisposeForDriver, this method checks driver and services for Nothing before
            ' using them, so it can run before a session exists without relying on caught
            ' exceptions.
            If Me.driver IsNot Nothing Then
                Me.driver.Close()
            End If
        Catch ec As Exception
        End Try
        Try
            If Me.driver IsNot Nothing Then
                Me.driver.Quit()
            End If
        Catch ec As Exception
        End Try
        For Each _chromedriverInstance As Process In Process.GetProcessesByName("chromedriver")
            Try
                _chromedriverInstance.Kill()
            Catch ec As Exception
            End Try
        Next
        Try
            If Me.services IsNot Nothing Then
                Me.services.Dispose()
            End If
        Catch ec As Exception
        End Try
    End Function
End Class
