' Makes the CenterHeader member of an Excel page or page-setup object available to the script
' engine through two actions, one for each subject type. InitializeMetadata fills _actions. At run
' time each action's CanHandle looks at the type of the previous element's result, and the
' matching Execute does the work. The page action only reads the value and wraps it as an
' ExcelHeaderFooterType. The page-setup action either reads the value as a StringType or, when a
' value is being assigned, writes it and passes the page-setup result through unchanged.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute lets a composition container discover this class as an
''' IElementResolver, so nothing else has to register it by hand.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class CenterHeaderResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()

        '#############################
        Dim action_page_centerheader As New action_page_centerheader(ResolverActionAttributes.None)

        ' Both actions share one list. They are told apart only by the previous result's type: a
        ' page for this one, a page setup for the next.
        _actions.Add(action_page_centerheader)


        '#############################
        Dim action_pagesetup_centerheader As New action_pagesetup_centerheader(ResolverActionAttributes.None)

        _actions.Add(action_pagesetup_centerheader)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CenterHeader"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' A comma-joined list of the two subject types, in the same order as the actions are
            ' added above.
            Return ExcelPageType.Id & "," & ExcelPageSetupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result type depends on the subject: a header/footer object for a page, a plain
            ' string for a page setup.
            Return ExcelHeaderFooterType.Id & "," & StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.centerheader"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "centerheader"
        End Get
    End Property

    Public class action_page_centerheader
        Inherits ElementResolverAction

        'page.CenterHeader -> ExcelHeaderFooterType 
        Public Sub New(ByVal attributes As ResolverActionAttributes)
        MyBase.New("page", attributes, ExcelPageType.Id, ExcelHeaderFooterType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The choice rests only on the previous element's result type. The resolver, scope and
            ' context arguments are not consulted.
            If (accessor.prev.result.TypeId = ExcelPageType.Id) Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            
            With accessor
            Dim obj As Object = .prev.result.Obj                

            ' This is a late-bound call on Object, resolved by name at run time. The action only
            ' reads here; isSettingValue is not looked at.
            Dim av As Object = obj.CenterHeader()

            .result = ExcelHeaderFooterType.Result(av)
            .resolved = True
            
            Return .result
            End With

        End Function
    End Class

    Public class action_pagesetup_centerheader
        Inherits ElementResolverAction

        'pagesetup.CenterHeader -> StringType 
        Public Sub New(ByVal attributes As ResolverActionAttributes)
        MyBase.New("pagesetup", attributes, ExcelPageSetupType.Id, StringType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPageSetupType.Id) Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            
            With accessor
                
                If .isSettingValue Then
                    ' When assigning, the incoming string is passed through
                    ' ScriptUtils.UndoubleQuotes before the late-bound setter receives it.
                    Dim av As String = ScriptUtils.UndoubleQuotes(.value.StrVal)

                    Dim obj As Object = .prev.result.Obj                
                    obj.CenterHeader = av
                
                    ' After a set, the result stays the page-setup object rather than the string,
                    ' so the chain carries on from the page setup.
                    .result = .prev.result
                    .resolved = True

                Else
                    Dim obj As Object = .prev.result.Obj                

                    Dim av As Object = obj.CenterHeader
                    ' When reading, whatever the late-bound getter returns is wrapped as a
                    ' StringType result.
                    .result = StringType.Result(av)
                    .resolved = True
                
                End If

            return .result
            End With

        End Function
    End Class

End Class
