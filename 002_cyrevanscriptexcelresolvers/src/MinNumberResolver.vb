' Gives scripts read access to MinNumber on an Excel list data format. The MEF Export attribute
' publishes the class as an IElementResolver. It registers a single action whose subject id is the
' list data format type and whose result id is the object type. Execute has no assignment branch:
' whether or not the accessor is setting a value, it reads MinNumber from the wrapped object and
' returns it as an object result.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class MinNumberResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The action's constructor repeats ExcelListDataFormatType.Id and ObjectType.Id from the
        ' properties below.
        Dim action = New action_listdataformat_minnumber(0)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MinNumber"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelListDataFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.minnumber"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "minnumber"
        End Get
    End Property


    Public Class action_listdataformat_minnumber
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("listdataformat", attributes, ExcelListDataFormatType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Acceptance depends only on the type id of the previous chain result.
            If accessor.prev.result.TypeId = ExcelListDataFormatType.Id Then
                Return True
            End If

            Return False

        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' No isSettingValue test exists, so this step always reads the property from the list
            ' data format held by the previous result.
            Dim res = (accessor.prev.result.Obj).MinNumber
            ' ObjectType matches ResultTypeIds, so later steps see a generic object.
            accessor.result = ObjectType.Result(res)
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class
End Class
