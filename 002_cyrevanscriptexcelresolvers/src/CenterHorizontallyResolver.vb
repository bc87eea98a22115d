' Gives scripts read and write access to the CenterHorizontally flag of an Excel page-setup
' object, as a boolean. InitializeMetadata registers a single action. Its CanHandle accepts the
' accessor only when the previous element resolved to a page setup. Execute then either writes the
' property through late binding or reads it and wraps it as a BooleanType.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class CenterHorizontallyResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()

        '#############################
        Dim action_pagesetup_centerhorizontally As New action_pagesetup_centerhorizontally(ResolverActionAttributes.None)

        _actions.Add(action_pagesetup_centerhorizontally)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CenterHorizontally"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPageSetupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.centerhorizontally"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "centerhorizontally"
        End Get
    End Property

    Public class action_pagesetup_centerhorizontally
        Inherits ElementResolverAction

        'pagesetup.CenterHorizontally -> BooleanType 
        Public Sub New(ByVal attributes As ResolverActionAttributes)
        ' The base constructor receives the same subject and result type Ids that SubjectTypeIds
        ' and ResultTypeIds report for the resolver.
        MyBase.New("pagesetup", attributes, ExcelPageSetupType.Id, BooleanType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the type of the previous result decides whether this action runs.
            If (accessor.prev.result.TypeId = ExcelPageSetupType.Id) Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            
            With accessor
                
                If .isSettingValue Then
                    ' The boolean value is passed through ScriptUtils.UndoubleQuotes and held as a
                    ' String. The late-bound setter below receives that String.
                    Dim av As String = ScriptUtils.UndoubleQuotes(.value.BooleanVal)

                    Dim obj As Object = .prev.result.Obj                
                    obj.CenterHorizontally = av
                
                    ' An assignment hands back the page-setup result, not a boolean, so the result
                    ' type after the set is ExcelPageSetupType.
                    .result = .prev.result
                    .resolved = True

                Else
                    Dim obj As Object = .prev.result.Obj                

                    Dim av As Object = obj.CenterHorizontally
                    ' When reading, the late-bound getter's value is wrapped in a BooleanType
                    ' result.
                    .result = BooleanType.Result(av)
                    .resolved = True
                
                End If

            return .result
            End With

        End Function
    End Class

End Class
