' Exposes the RefersToLocal property of an Excel name object to scripts, for both reading and
' assignment. The resolver is exported through MEF as an IElementResolver and registers one action
' in InitializeMetadata. That action accepts only a previous result typed as an Excel name. It
' then reads or writes the property through late binding on the wrapped object. A read wraps the
' value as a plain object result, while a write hands the name itself back as the result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))> _
Public Class RefersToLocalResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_name_referstolocal(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "RefersToLocal"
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
    ''' Shared so that other code can refer to this resolver's id without creating an instance;
    ''' TypeId returns the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.referstolocal"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "referstolocal"
        End Get
    End Property


    Public Class action_name_referstolocal
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Registers the Excel name type id as the subject and the object type id as the
            ' result, matching SubjectTypeIds and ResultTypeIds above.
            MyBase.New("name", attributes, ExcelNameType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' A previous result whose TypeId is ExcelNameType.Id is accepted; any other type id,
            ' for example a range, makes this action decline.
            If accessor.prev.result.TypeId = ExcelNameType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim v1 As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim e1 As Object = accessor.prev.result.Obj
                ' The assignment is late-bound, so the member is looked up at run time and an
                ' object without RefersToLocal fails here rather than at compile time.
                e1.RefersToLocal = v1
                ' Passes the name on rather than the assigned text, so the next step still
                ' receives the name object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else

                Dim xobj1 As Object = accessor.prev.result.Obj
                Dim t As Object = xobj1.RefersToLocal
                accessor.result = ObjectType.Result(t)
                accessor.resolved = True

            End If
            Return accessor.result
        End Function
    End Class
End Class
