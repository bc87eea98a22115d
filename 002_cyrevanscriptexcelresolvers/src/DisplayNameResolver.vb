' Exposes DisplayName as a String script element on Excel list objects. It is the one resolver
' here that reads StrVal and builds StringType results instead of Boolean ones. MEF discovers the
' class through its Export attribute. Its one action accepts a list object from the previous step,
' then writes the name through late binding or reads it into a String result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class DisplayNameResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    ''' <summary>
    ''' One action is registered, for the single list object id that SubjectTypeIds returns.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a1 = New action_listobject_displayname(Nothing)
        _actions.Add(a1)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "DisplayName"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelListObjectType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.displayname"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "displayname"
        End Get
    End Property


    ' --------------------------------------------------------------------------
    ' ACTIONS
    ' --------------------------------------------------------------------------

    Class action_listobject_displayname
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Here the result type id is StringType.Id, not Boolean. This must agree with
            ' ResultTypeIds and with the StrVal and StringType.Result used in Execute.
            MyBase.New("listobject", attributes, ExcelListObjectType.Id, StringType.Id)
        End Sub

        ' overrides
        Public Overrides Function CanHandle(resolver as IElementResolver, scope as Scope, _
            context as ElementContext, accessor as ElementAccessor) as boolean
            ' Only a previous result typed as a list object passes; any other type id returns
            ' False.
            If accessor.prev.result.TypeId = ExcelListObjectType.Id Then
                Return true
            Else
                Return false
            End If
        End Function

        ' overrides
        Public Overrides Function Execute(resolver as IElementResolver, scope as Scope, _
            context as ElementContext, accessor as ElementAccessor) as Object
            If accessor.isSettingValue Then 
                ' The incoming value is taken from StrVal and passed through
                ' ScriptUtils.UndoubleQuotes before it is assigned.
                Dim v as string = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj as Object = accessor.prev.result.Obj
                ' obj is typed Object, so DisplayName is bound at run time, and the list object
                ' itself stays the result after the write.
                obj.DisplayName = v
                accessor.result = accessor.prev.result
                accessor.resolved = true
            Else 
                Dim obj as Object = accessor.prev.result.Obj
                Dim v as Object = obj.DisplayName
                ' A read wraps the late-bound value with StringType.Result, giving a String-typed
                ' result.
                accessor.result = StringType.Result(v)
                accessor.resolved = true
            End If
            Return accessor.result
        End Function

    End Class

End Class
