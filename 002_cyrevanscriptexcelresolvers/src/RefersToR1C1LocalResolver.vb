' Gives scripts read and write access to the RefersToR1C1Local property of an Excel name. The
' MEF-exported resolver registers a single action, and that action applies only when the previous
' step produced a result typed as an Excel name. In setting mode, the action converts the script
' value with ScriptUtils.UndoubleQuotes and assigns it through late binding. Otherwise it reads
' the property and wraps it as an object result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))> _
Public Class RefersToR1C1LocalResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_name_referstor1c1local(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "RefersToR1C1Local"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelNameType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property


    ''' <summary>
    ''' A fixed string that is shared across instances and also returned by TypeId, so both ways of
    ''' asking for the id give the same value.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.referstor1c1local"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "referstor1c1local"
        End Get
    End Property


    Public Class action_name_referstor1c1local
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("name", attributes, ExcelNameType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the Excel name type id passes. For example, a previous result typed as a shape
            ' returns False, and this action is skipped for it.
            If accessor.prev.result.TypeId = ExcelNameType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The value comes from accessor.value.AnyVal and is converted to a String before
                ' it reaches the late-bound setter.
                Dim v1 As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim e1 As Object = accessor.prev.result.Obj
                ' This late-bound write is resolved at run time against whatever object the
                ' previous result wraps.
                e1.RefersToR1C1Local = v1
                ' After a set, the result stays the previous result (the name), not the value that
                ' was written.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else

                Dim xobj1 As Object = accessor.prev.result.Obj
                Dim t As Object = xobj1.RefersToR1C1Local
                ' Whatever the property returns is wrapped by ObjectType.Result without further
                ' conversion.
                accessor.result = ObjectType.Result(t)
                accessor.resolved = True

            End If
            Return accessor.result
        End Function
    End Class
End Class
