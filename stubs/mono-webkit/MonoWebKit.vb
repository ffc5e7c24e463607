' Stand-in for a web browser engine of Mono's WebBrowser control: MONO_BROWSER_ENGINE=webkit
' makes Mono load the assembly mono-webkit, create Mono.WebKit.WebBrowser and use it as its
' IWebBrowser. No engine runs on these machines: this one draws nothing. IWebBrowser hands on a
' delegate type with a return value, which a Visual Basic class can't implement, so the engine
' answers through a proxy that stands for IWebBrowser, INavigation, IDocument and its element at
' once. Navigating loads an empty document at once, and the document keeps what is written into
' it (its element's OuterHTML); every other call is accepted and answers the empty value.
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Activation
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports System.Runtime.Remoting.Services
Imports Mono.WebBrowser

Namespace Mono.WebKit

    <Engine>
    Public Class WebBrowser
        Inherits ContextBoundObject
    End Class

    <AttributeUsage(AttributeTargets.Class)>
    Public Class EngineAttribute
        Inherits ProxyAttribute

        Public Overrides Function CreateInstance(serverType As Type) As MarshalByRefObject
            Return New Engine(serverType).GetTransparentProxy()
        End Function
    End Class

    Public Class Engine
        Inherits RealProxy
        Implements IRemotingTypeInfo

        Private page As String
        Private loadFinished As LoadFinishedEventHandler

        Public Sub New(serverType As Type)
            MyBase.New(serverType)
        End Sub

        Public Property TypeName As String Implements IRemotingTypeInfo.TypeName

        Public Function CanCastTo(fromType As Type, o As Object) As Boolean Implements IRemotingTypeInfo.CanCastTo
            Return True
        End Function

        Public Overrides Function Invoke(msg As IMessage) As IMessage
            If TypeOf msg Is IConstructionCallMessage Then
                Return EnterpriseServicesHelper.CreateConstructionReturnMessage(msg, GetTransparentProxy())
            End If
            Dim methodCall = CType(msg, IMethodCallMessage)
            Dim answer As Object = Nothing
            Select Case methodCall.MethodName
                Case "Load", "get_Initialized"
                    answer = True
                Case "get_Navigation"
                    answer = GetTransparentProxy()
                Case "get_Document", "get_DocumentElement"
                    If page IsNot Nothing Then answer = GetTransparentProxy()
                Case "add_LoadFinished"
                    loadFinished = [Delegate].Combine(loadFinished, methodCall.Args(0))
                Case "remove_LoadFinished"
                    loadFinished = [Delegate].Remove(loadFinished, methodCall.Args(0))
                Case "Go"
                    page = ""
                    If loadFinished IsNot Nothing Then loadFinished(GetTransparentProxy(), New LoadFinishedEventArgs(methodCall.Args(0)))
                Case "Write"
                    page &= methodCall.Args(0)
                Case "get_OuterHTML"
                    answer = page
                Case Else
                    Dim returnType = CType(methodCall.MethodBase, Reflection.MethodInfo).ReturnType
                    If returnType.IsValueType AndAlso returnType IsNot GetType(Void) Then answer = Activator.CreateInstance(returnType)
            End Select
            Return New ReturnMessage(answer, Nothing, 0, methodCall.LogicalCallContext, methodCall)
        End Function
    End Class

End Namespace
