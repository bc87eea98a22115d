' Exposes the CopyFromRecordset method of an Excel range to scripts through a resolver exported
' for composition as an IElementResolver. InitializeMetadata registers a single action that
' declares the parameters Data, MaxRows and MaxColumns. That action is chosen only when the
' previous step produced an Excel range. It forwards one to three parsed parameters to the range
' and wraps the returned value as an integer result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class CopyFromRecordsetResolver
    Inherits AbstractExcelResolver

#Region "resolver metadata"

    ''' <summary>
    ''' Parameters are added in the same order that Execute passes param1, param2 and param3 to
    ''' CopyFromRecordset, so Data comes first, then MaxRows, then MaxColumns.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim miCopyFromRecordset As New action_range_copyfromrecordset(ResolverActionAttributes.None)
        miCopyFromRecordset.Add(New ElementResolverParameter("Data", ObjectType.Id, False))
        miCopyFromRecordset.Add(New ElementResolverParameter("MaxRows", ObjectType.Id, False))
        miCopyFromRecordset.Add(New ElementResolverParameter("MaxColumns", ObjectType.Id, False))
        _actions.Add(miCopyFromRecordset)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CopyFromRecordset"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the type id can be read without an instance; TypeId returns this same value.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.copyfromrecordset"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "copyfromrecordset"
        End Get
    End Property

#End Region

#Region "Resolver actions"

    Public Class action_range_copyfromrecordset
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' The choice depends only on the type of the previous step's result, so any expression
        ''' that evaluates to an Excel range qualifies, whatever parameters follow.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' At most one branch runs, chosen by how many parameters the accessor reports. Each
        ''' supplied parameter goes through ScriptUtils.ParseAccessorParam before the call. With two
        ''' parameters, for example, only Data and MaxRows reach the range.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.Has1Params Then
                Dim objVal = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim val = objVal.CopyFromRecordset(param1)
                accessor.result = IntegerType.Result(val)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim objVal = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim val = objVal.CopyFromRecordset(param1, param2)
                accessor.result = IntegerType.Result(val)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim objVal = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim val = objVal.CopyFromRecordset(param1, param2, param3)
                accessor.result = IntegerType.Result(val)
                accessor.resolved = True
            End If
            ' If none of the one, two or three parameter cases applies, no call is made and
            ' resolved is left untouched. Whatever result the accessor already held is returned.
            Return accessor.result
        End Function
    End Class

#End Region

End Class
