' Exposes a script operation that rotates an Excel 3-D format around the Z axis by a given
' increment, exported through MEF as an IElementResolver. InitializeMetadata registers one nested
' action with one numeric argument. At run time CanHandle accepts the call only when the preceding
' element in the chain produced a three-D format value. Execute then forwards the argument to that
' object and yields an empty result.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' IncrementRotationZ
''' 
''' example
''' 
'''     threedformat.IncrementRotationZ(
''' 
'''     )
''' </summary>
<Export(GetType(IElementResolver))>
Public Class IncrementRotationZResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_threedformat_incrementrotationz As New action_threedformat_incrementrotationz(0)

        ' The argument is declared with the double type id, but Execute receives it untyped and
        ' does not check that type itself.
        Dim parameter_Increment As New ElementResolverParameter("Increment", DoubleType.Id, False)
        Call action_threedformat_incrementrotationz.Add(parameter_Increment)

        ' The action only takes part in resolution once it is in _actions, so the parameter is
        ' attached before it is added.
        _actions.Add(action_threedformat_incrementrotationz)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "IncrementRotationZ"
        End Get
    End Property

    ''' <summary>
    ''' Only the three-D format type is listed, matching the single type that the action's CanHandle
    ''' accepts.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelThreeDFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.incrementrotationz"
        End Get
    End Property

    ''' <summary>
    ''' TypeId returns the same value as the shared Id, so other code can read the id without
    ''' creating an instance.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "incrementrotationz"
        End Get
    End Property

    Public Class action_threedformat_incrementrotationz
        Inherits ElementResolverAction


        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("threedformat", attributes, ExcelThreeDFormatType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The subject comes only from the previous accessor's result, so that result's type id
            ' is the only thing checked.
            If accessor.prev.result.TypeId = ExcelThreeDFormatType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim subject As Object = accessor.prev.result.Obj
            ' The increment is taken from the first parameter slot and kept as Object after
            ' parsing, with no conversion to Double here.
            Dim Increment As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' This is a late-bound call on Object, so a subject without an IncrementRotationZ
            ' member fails only at run time, not at compile time.
            subject.IncrementRotationZ(Increment)
            ' The subject is not passed on: the result becomes the empty type, which matches
            ' ResultTypeIds.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
