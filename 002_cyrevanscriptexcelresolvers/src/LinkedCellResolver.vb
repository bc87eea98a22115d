' Lets scripts read and assign the LinkedCell property, handled as a string, on Excel control
' formats and OLE objects. Two actions are registered, one per subject type, and each CanHandle
' accepts only its own type id. Both actions share the same set and get paths. A set strips quotes
' from the incoming string, writes it through late binding and leaves the chain on the same
' object. A get converts the value with CStr and wraps it as a string result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition


<Export(GetType(IElementResolver))>
Public Class LinkedCellResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_controlformat_linkedcell = New action_controlformat_linkedcell(ResolverActionAttributes.None)
        _actions.Add(action_controlformat_linkedcell)
        Dim action_oleobject_linkedcell = New action_oleobject_linkedcell(ResolverActionAttributes.None)
        _actions.Add(action_oleobject_linkedcell)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "LinkedCell"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Both subject ids are joined with a comma, matching the two registered actions.
            Return ExcelControlFormatType.Id & "," & ExcelOLEObjectType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result is declared as a string, unlike LineStyle's generic object, which is why
            ' the read path converts with CStr.
            Return StringType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.linkedcell"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "linkedcell"
        End Get
    End Property

    Public Class action_controlformat_linkedcell
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("controlformat", attributes, ExcelControlFormatType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelControlFormatType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Assignment takes the value's string form, StrVal rather than AnyVal, strips the
            ' surrounding double quotes and writes it to LinkedCell. The result stays the previous
            ' element's result, so the chain continues on the control format.
            If accessor.isSettingValue Then
                Dim newValue As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj1 As Object = accessor.prev.result.Obj
                obj1.LinkedCell = newValue
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim objAny1 As Object = accessor.prev.result.Obj
                Dim res = objAny1.LinkedCell
                ' CStr converts the late-bound value before it is wrapped, so the result matches
                ' the StringType declared in ResultTypeIds.
                accessor.result = StringType.Result(CStr(res))
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

    Public Class action_oleobject_linkedcell
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("oleobject", attributes, ExcelOLEObjectType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only OLE objects match here; control formats go to action_controlformat_linkedcell,
            ' whose set and get paths are identical and must be kept in step with these.
            If accessor.prev.result.TypeId = ExcelOLEObjectType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim newValue As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj1 As Object = accessor.prev.result.Obj
                ' The late-bound assignment means a subject without a writable LinkedCell only
                ' fails at run time.
                obj1.LinkedCell = newValue
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim objAny1 As Object = accessor.prev.result.Obj
                Dim res = objAny1.LinkedCell
                accessor.result = StringType.Result(CStr(res))
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

End Class
