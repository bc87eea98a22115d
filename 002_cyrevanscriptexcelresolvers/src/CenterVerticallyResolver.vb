' Exposes the CenterVertically flag of an Excel page-setup object to scripts as a boolean that can
' be read or assigned. One action is registered in InitializeMetadata. CanHandle admits it only
' after an element that resolved to a page setup. Execute then picks between a late-bound property
' set and a get, depending on isSettingValue.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class CenterVerticallyResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()

        '#############################
        Dim action_pagesetup_centervertically As New action_pagesetup_centervertically(ResolverActionAttributes.None)

        ' There is only one action, so every accepted call goes through it.
        _actions.Add(action_pagesetup_centervertically)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CenterVertically"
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
            Return "excel.centervertically"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "centervertically"
        End Get
    End Property

    Public class action_pagesetup_centervertically
        Inherits ElementResolverAction

        'pagesetup.CenterVertically -> BooleanType 
        Public Sub New(ByVal attributes As ResolverActionAttributes)
        MyBase.New("pagesetup", attributes, ExcelPageSetupType.Id, BooleanType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The match is made on the previous result's TypeId alone.
            If (accessor.prev.result.TypeId = ExcelPageSetupType.Id) Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            
            With accessor
                
                If .isSettingValue Then
                    ' In assignment mode the BooleanVal is run through ScriptUtils.UndoubleQuotes
                    ' and stored in a String before it is written.
                    Dim av As String = ScriptUtils.UndoubleQuotes(.value.BooleanVal)

                    Dim obj As Object = .prev.result.Obj                
                    ' The assignment is bound by name at run time, because obj is typed as Object.
                    obj.CenterVertically = av
                
                    ' The chain continues on the page setup after a set, not on the assigned
                    ' value.
                    .result = .prev.result
                    .resolved = True

                Else
                    Dim obj As Object = .prev.result.Obj                

                    Dim av As Object = obj.CenterVertically
                    ' In read mode the value is wrapped as a BooleanType, so later elements see a
                    ' boolean.
                    .result = BooleanType.Result(av)
                    .resolved = True
                
                End If

            return .result
            End With

        End Function
    End Class

End Class
