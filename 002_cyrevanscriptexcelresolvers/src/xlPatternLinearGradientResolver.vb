' Exposes xlPatternLinearGradient as a constant on an ExcelXlPatternType.Id subject, returning the
' integer 4000. CanHandle admits only an access with no parameters, and Execute then creates the
' integer Result, places it on the accessor, sets the resolved flag and returns that result. The
' class-level properties describe the constant for lookup: the script name, a dotted Id, subject
' and result type ids, and the constant image key.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlPatternLinearGradientResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' This resolver offers one action, flagged Property, and nothing else.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Property)
        _actions.Add(action_noparam)

    End Sub


    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The order of base arguments is name, attributes, subject type id, then result type
            ' id.
            MyBase.New("noparam", attributes, ExcelXlPatternType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, _
                            ByVal accessor As ElementAccessor) As Boolean

            If (accessor.Has0Params) Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, _
                            ByVal accessor As ElementAccessor) As Object

            ' 4000 is the value stored for this name; no parameter or context alters it.
            Dim res As Result = IntegerType.Result(4000)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlPatternLinearGradient"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String

        Get
            Return IntegerType.Id
        End Get

    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlPatternType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' TypeId returns this same string through the shared Id property.
            Return "excel.xlpattern.xlpatternlineargradient"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
