Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel.resolvers.Parameters

''' <summary>
''' The MEF Export attribute publishes this class under the IElementResolver contract, so a
''' composition container importing that contract can discover it.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class UnprotectSharingResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "UnprotectSharing"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the id can be read without an instance; TypeId returns this same value.
    ''' </summary>
    Shared ReadOnly Property Id As String
        Get
            Return "excel.unprotectsharing"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "unprotectsharing"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()

        ' A single action is registered, with no attributes, and it covers both argument counts
        ' that Execute accepts.
        Dim o = New action_workbook_unprotectsharing(ResolverActionAttributes.None)
        ' SharingPassword is the only argument Execute reads.
        Dim p0 = New ElementResolverParameter("SharingPassword", ObjectType.Id, False)
        o.Add(p0)
        _actions.Add(o)
    End Sub

    Public Class action_workbook_unprotectsharing
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The action is named "workbook" and takes a workbook subject to an empty result type,
            ' matching the resolver's own type ids.
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, EmptyType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the type of the previous element's result is checked here; the argument count
            ' is checked later, in Execute.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, ByVal context As ElementContext, accessor As ElementAccessor) As Object
            ' With no argument, UnprotectSharing is called bare. With one argument, the parsed
            ' value is passed in.
            If accessor.Has0Params Then

                ' The workbook object comes from the previous element's result, so that element
                ' must already have been resolved.
                Dim co = accessor.prev.result.Obj

                co.UnprotectSharing()

                accessor.result = accessor.prev.result

                ' Marking the accessor resolved records that this step produced its result.
                accessor.resolved = True

            ElseIf accessor.Has1Params Then

                Dim [cobj] = accessor.prev.result.Obj
                ' The raw first parameter is parsed into a value before it is handed to
                ' UnprotectSharing.
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)


                [cobj].UnprotectSharing(v1)


                ' The workbook is passed on, so later members can still act on it.
                accessor.result = accessor.prev.result

                accessor.resolved = True

            End If

            ' With any other argument count neither branch runs, and accessor.result and resolved
            ' keep their earlier values.
            Return accessor.result
        End Function

    End Class

End Class
