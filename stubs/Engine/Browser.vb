' Stand-in for the browser engine that Mono's WebBrowser loads from the assembly mono-webkit
' (MONO_BROWSER_ENGINE=webkit; the class Mono.WebKit.WebBrowser there inherits this one). It draws
' nothing: it asks Sites for each page, follows redirects, keeps the back/forward history and raises
' the load events on the UI thread after Navigate has returned.
Imports System.Windows.Forms
Imports Mono.WebBrowser
Imports Mono.WebBrowser.DOM

Public Class Browser
    Implements INavigation

    Private host As Control
    Private ReadOnly history As New List(Of Element)
    Private index As Integer = -1
    Private loads As Integer

    Public Property Document As IDocument
    Public Property Initialized As Boolean = True
    Public Property Offline As Boolean
    Public Property Window As IWindow

    Public ReadOnly Property Navigation As INavigation
        Get
            Return Me
        End Get
    End Property

    Public Function Load(handle As IntPtr, width As Integer, height As Integer) As Boolean
        host = Control.FromHandle(handle)
        Return True
    End Function

    Public Sub Go(url As String) Implements INavigation.Go
        Open(url, Nothing)
    End Sub

    ' Loads the address, posting body when it is not Nothing, and makes it the newest page of the history.
    Friend Sub Open(url As String, body As String)
        Dim html As String = Sites.Answer(url, body)
        ' A redirect answers "Location: " and the address to load instead.
        Do While html.StartsWith("Location: ")
            url = html.Substring(10)
            html = Sites.Answer(url, Nothing)
        Loop
        history.RemoveRange(index + 1, history.Count - index - 1)
        history.Add(New Element(Me, url, html))
        index = history.Count - 1
        Show()
    End Sub

    ' Reports the load of the current page once the caller has returned; a load that a newer navigation
    ' overtook is dropped.
    Private Sub Show()
        loads += 1
        Dim load As Integer = loads
        Dim page As Element = history(index)
        host.BeginInvoke(Sub()
                             If load <> loads Then Return
                             Try
                                 RaiseEvent LoadStarted(Me, New LoadStartedEventArgs(page.Url, ""))
                                 RaiseEvent LoadCommited(Me, New LoadCommitedEventArgs(page.Url))
                                 Document = page
                                 RaiseEvent LoadFinished(Me, New LoadFinishedEventArgs(page.Url))
                             Catch ex As System.Exception
                                 ' A handler's exception goes to Application.ThreadException, as from a window's
                                 ' message loop; Mono's BeginInvoke would drop it unseen.
                                 Application.OnThreadException(ex)
                             End Try
                         End Sub)
    End Sub

    Public Function Back() As Boolean Implements INavigation.Back
        If Not CanGoBack Then Return False
        index -= 1
        Show()
        Return True
    End Function

    Public Function Forward() As Boolean Implements INavigation.Forward
        If Not CanGoForward Then Return False
        index += 1
        Show()
        Return True
    End Function

    Public ReadOnly Property CanGoBack As Boolean Implements INavigation.CanGoBack
        Get
            Return index > 0
        End Get
    End Property

    Public ReadOnly Property CanGoForward As Boolean Implements INavigation.CanGoForward
        Get
            Return index < history.Count - 1
        End Get
    End Property

    Public ReadOnly Property HistoryCount As Integer Implements INavigation.HistoryCount
        Get
            Return history.Count
        End Get
    End Property

    Public Sub Go(index As Integer) Implements INavigation.Go : End Sub
    Public Sub Go(index As Integer, relative As Boolean) Implements INavigation.Go : End Sub
    Public Sub Go(url As String, flags As LoadFlags) Implements INavigation.Go : End Sub
    Public Sub Home() Implements INavigation.Home : End Sub
    Public Sub Reload() Implements INavigation.Reload : End Sub
    Public Sub Reload(how As ReloadOption) Implements INavigation.Reload : End Sub
    Public Sub [Stop]() Implements INavigation.Stop : End Sub

    Public Sub Shutdown() : End Sub
    Public Sub Activate() : End Sub
    Public Sub Deactivate() : End Sub
    Public Sub FocusIn(focus As FocusOption) : End Sub
    Public Sub FocusOut() : End Sub
    Public Sub Resize(width As Integer, height As Integer) : End Sub
    Public Sub Render(data As Byte()) : End Sub
    Public Sub Render(html As String) : End Sub
    Public Sub Render(html As String, uri As String, contentType As String) : End Sub
    Public Sub ExecuteScript(script As String) : End Sub

    Public Event LoadStarted As LoadStartedEventHandler
    Public Event LoadCommited As LoadCommitedEventHandler
    Public Event LoadFinished As LoadFinishedEventHandler
    Public Event ProgressChanged As ProgressChangedEventHandler
    Public Event StatusChanged As StatusChangedEventHandler
    Public Event SecurityChanged As SecurityChangedEventHandler
    Public Event ContextMenuShown As ContextMenuEventHandler
    Public Event NavigationRequested As NavigationRequestedEventHandler
    Public Event Alert As AlertEventHandler
    Public Event Focus As EventHandler
    Public Event KeyDown As NodeEventHandler
    Public Event KeyPress As NodeEventHandler
    Public Event KeyUp As NodeEventHandler
    Public Event MouseClick As NodeEventHandler
    Public Event MouseDoubleClick As NodeEventHandler
    Public Event MouseDown As NodeEventHandler
    Public Event MouseEnter As NodeEventHandler
    Public Event MouseLeave As NodeEventHandler
    Public Event MouseMove As NodeEventHandler
    Public Event MouseUp As NodeEventHandler
End Class
