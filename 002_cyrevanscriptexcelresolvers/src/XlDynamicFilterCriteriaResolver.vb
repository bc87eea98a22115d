' Turns a no-argument reference on an Excel subject into a typed marker value of the dynamic
' filter criteria type. That type is the subject type of every constant resolver in this group, so
' their members are reached through this value. The outer class returns fixed strings for name,
' type ids and image key, and the nested action checks arity and builds the result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition


''' <summary>
''' The MEF Export attribute lets a composition container discover this class as an IElementResolver
''' without explicit registration.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class XlDynamicFilterCriteriaResolver
    Inherits AbstractExcelResolver



    Protected Overrides Sub InitializeMetadata()
        ' Registered with no attributes, unlike the constant resolvers that pass ReadOnly.
        _actions.Add(New action_noparam(ResolverActionAttributes.None))


    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlDynamicFilterCriteria"
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlDynamicFilterCriteriaType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.xldynamicfiltercriteria"
        End Get
    End Property
    ''' <summary>
    ''' Returns the shared Id so instance and type-level lookups agree.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xldynamicfiltercriteria"
        End Get
    End Property


    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Binds the action to subject ExcelType.Id and result
            ' ExcelXlDynamicFilterCriteriaType.Id, mirroring SubjectTypeIds and ResultTypeIds
            ' above.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlDynamicFilterCriteriaType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only a call with no parameters; any argument makes the action decline.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' The Result gets only a TypeId and no value, so it acts as a typed handle rather than
            ' data.
            Dim rv = New Result()
            rv.TypeId = ExcelXlDynamicFilterCriteriaType.Id
            ' The outcome is stored on the accessor and flagged resolved before the same object is
            ' returned.
            accessor.result = rv
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
