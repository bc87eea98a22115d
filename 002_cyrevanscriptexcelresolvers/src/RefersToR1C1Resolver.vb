' Maps the script member RefersToR1C1 onto the same-named property of an Excel name, in both
' directions. The single registered action checks that the previous result is typed as an Excel
' name. It then either assigns a quote-processed string through late binding or reads the property
' and wraps it as a plain object. Both branches mark the accessor resolved and return
' accessor.result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))> _
Public Class RefersToR1C1Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_name_referstor1c1(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "RefersToR1C1"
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
    ''' Exposed as a shared member so the id is available without an instance; the TypeId override
    ''' simply forwards to it.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.referstor1c1"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "referstor1c1"
        End Get
    End Property


    Public Class action_name_referstor1c1
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("name", attributes, ExcelNameType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The decision rests only on the previous result's TypeId; a result typed as a
            ' workbook or any other non-name type returns False.
            If accessor.prev.result.TypeId = ExcelNameType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The incoming script value is passed through ScriptUtils.UndoubleQuotes before
                ' the assignment below uses it.
                Dim v1 As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim e1 As Object = accessor.prev.result.Obj
                ' Late-bound: the RefersToR1C1 member is resolved on the runtime object, so a
                ' wrong object type surfaces as a run-time error here.
                e1.RefersToR1C1 = v1
                ' Keeps the name as the result, so anything after the assignment continues from
                ' the name and not from the string.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else

                Dim xobj1 As Object = accessor.prev.result.Obj
                Dim t As Object = xobj1.RefersToR1C1
                ' The read value keeps whatever runtime type the property returned;
                ' ObjectType.Result only wraps it.
                accessor.result = ObjectType.Result(t)
                accessor.resolved = True

            End If
            Return accessor.result
        End Function
    End Class
End Class
