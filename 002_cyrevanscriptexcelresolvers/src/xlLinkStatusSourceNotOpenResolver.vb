' Maps the xlLinkStatusSourceNotOpen member of an ExcelXlLinkStatusType value to the integer 8. A
' single Hidden action handles only parameterless access and always produces the same value.
' Because its subject is the result type of XlLinkStatusResolver, this member sits one step below
' that element.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class xlLinkStatusSourceNotOpenResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Hidden is the flag used by every constant member here.
        _actions.Add(New action_noparam(ResolverActionAttributes.Hidden))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlLinkStatusSourceNotOpen"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The resolver declares an integer result, and Execute indeed returns IntegerType
            ' results.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Its subject, ExcelXlLinkStatusType, is shared with the Old, SourceNotCalculated and
            ' SourceOpen resolvers.
            Return ExcelXlLinkStatusType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Appends this member name to the excel.xllinkstatus prefix.
            Return "excel.xllinkstatus.xllinkstatussourcenotopen"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' TypeId defers to the shared Id, so instance and static lookups agree.
            Return xlLinkStatusSourceNotOpenResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject id and the result id repeat SubjectTypeIds and ResultTypeIds of the
            ' outer class.
            MyBase.New("noparam", attributes, ExcelXlLinkStatusType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' With any argument present, CanHandle returns False and Execute is not reached
            ' through this action.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The value does not depend on the inputs; for example, each parameterless access
            ' yields 8.
            Dim result = IntegerType.Result(8)

            ' The accessor is filled and flagged resolved before it is returned.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
