Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The Export attribute lets MEF discover this class as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ModifyKeyResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ModifyKey"
        End Get
    End Property
    ''' <summary>
    ''' Only sort fields are accepted, matching the single action registered in InitializeMetadata.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelSortFieldType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the type can be referred to without an instance; TypeId returns this same value.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.modifykey"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "modifykey"
        End Get
    End Property

    ''' <summary>
    ''' Registers a single action, built with an attributes value of zero, whose only parameter is
    ''' Key.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        With New action_sortfield_modifykey(CType(0, ResolverActionAttributes))
            ' The parameter is named Key but is typed as a range. Execute reads it from param1.
            .Add(New ElementResolverParameter("Key", ExcelRangeType.Id, False))
            ' Called after the parameter is added, so the stored action includes Key.
            _actions.Add(.ToImmutable())
        End With
    End Sub

    Public Class action_sortfield_modifykey
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("sortfield", attributes, ExcelSortFieldType.Id, EmptyType.Id)
        End Sub
        ''' <summary>
        ''' Only the type of the previous result in the chain is checked; param1 is not examined
        ''' here, so a bad key surfaces only in Execute.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelSortFieldType.Id) Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The sort field comes from the previous accessor's result, whose type CanHandle has
            ' already matched.
            Dim element = accessor.prev.result.Obj
            Dim key = ScriptUtils.ParseAccessorParam(accessor.param1)

            ' If ModifyKey throws, the accessor stays unresolved and no result is set.
            element.ModifyKey(key)

            ' The result is an empty value, matching ResultTypeIds. It is set before resolved is
            ' marked, and the same object is returned to the caller.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
