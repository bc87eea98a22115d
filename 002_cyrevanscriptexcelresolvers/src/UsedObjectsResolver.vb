' Gives a script access to the application's UsedObjects collection. Unlike the scalar resolvers,
' it derives from AbstractExcelCollectionResolver. Its one action applies when the previous
' element resolved to the Excel application object. It fetches the collection by late binding and
' wraps it with the used-objects type, which is the type id the next element in the chain will
' see.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class UsedObjectsResolver
    Inherits AbstractExcelCollectionResolver

    ' metadata part


    Protected Overrides Sub InitializeMetadata()

        Dim action_application_usedobjects As New action_application_usedobjects(ResolverActionAttributes.None)
        _actions.Add(action_application_usedobjects)

    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "UsedObjects"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Result type id is the used-objects collection type, the same one Execute wraps with.
            Return ExcelUsedObjectsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.usedobjects"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "usedobjects"
        End Get
    End Property


    ' action part

    Public Class action_application_usedobjects
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelUsedObjectsType.Id)

        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' Matches only the application type id; no other subject can reach this action.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim __target As Object = accessor.prev.result.Obj

            ' Read only: isSettingValue is not consulted, so an assignment in a script also runs
            ' this read.
            Dim __result As Object = __target.UsedObjects()

            ' Wrapping with ExcelUsedObjectsType sets the result type id that later CanHandle
            ' checks compare against.
            accessor.result = ExcelUsedObjectsType.Result(__result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class


End Class
