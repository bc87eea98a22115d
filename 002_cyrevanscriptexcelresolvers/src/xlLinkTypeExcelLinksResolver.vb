' Resolves the xlLinkTypeExcelLinks member of an ExcelXlLinkTypeType value to the constant integer
' 1. The action is Hidden, takes no parameters and ignores its inputs. Its subject is the type
' XlLinkTypeResolver stamps on its result, so this member is reached through that element.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class xlLinkTypeExcelLinksResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Hidden, as with every integer member in these files.
        _actions.Add(New action_noparam(ResolverActionAttributes.Hidden))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlLinkTypeExcelLinks"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' It returns an integer, unlike its parent XlLinkTypeResolver, which returns a typed
            ' Result.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is the link-type result, not the Excel type that XlLinkTypeResolver
            ' itself takes.
            Return ExcelXlLinkTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The id sits under the excel.xllinktype prefix.
            Return "excel.xllinktype.xllinktypeexcellinks"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return xlLinkTypeExcelLinksResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' The image key "constant" is shared with the other fixed-value resolvers.
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' This constructor uses the link-type id as the subject and the integer id as the
            ' result, matching the resolver above.
            MyBase.New("noparam", attributes, ExcelXlLinkTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Calls with any parameters are refused.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Each parameterless call yields an integer result of 1; the same value 1 is also used
            ' by xlListConflictRetryAllConflicts, but under a different subject type.
            Dim result = IntegerType.Result(1)

            ' The result is stored and flagged, then returned.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
