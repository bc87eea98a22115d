''' <summary>
''' Forwards a script call to IncrementContrast on an Excel picture-format object, exported through
''' MEF as an IElementResolver. InitializeMetadata creates the one action, gives it a Double
''' parameter named Increment, and registers it. CanHandle admits a subject only when the previous
''' result carries the picture-format type id. Execute parses the first accessor parameter, calls
''' the method by late binding, and produces an empty-typed result, because nothing is read back.
''' </summary>
<Global.System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class IncrementContrastResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim m1 = New action_pictureformat_incrementcontrast(Nothing)
        ' Adding the parameter before registration means the action in _actions already carries
        ' Increment as its only declared argument.
        Dim p1 = New cyrevan.script.common.ElementResolverParameter("Increment", cyrevan.script.common.DoubleType.Id, False)
        m1.Add(p1)
        _actions.Add(m1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "IncrementContrast"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPictureFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.incrementcontrast"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "incrementcontrast"
        End Get
    End Property

    Public Class action_pictureformat_incrementcontrast
        Inherits cyrevan.script.common.ElementResolverAction


        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("pictureformat",attributes, ExcelPictureFormatType.Id, cyrevan.script.common.EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Only the preceding result's type id is compared; every other subject is refused.
            If accessor.prev.result.TypeId = ExcelPictureFormatType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim increment As Object
            Dim pictureformat = accessor.prev.result.Obj
            ' ParseAccessorParam turns param1 into an Object, and conversion to the method's
            ' argument type happens during the late-bound call on pictureformat.
            increment = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)

            pictureformat.IncrementContrast(increment)

            ' The method returns nothing, so the result is the empty type, as ResultTypeIds
            ' declares. The picture format itself is not passed on as the result.
            accessor.result = cyrevan.script.common.EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
