' Gives scripts read and write access to a PictureUnit2 double on three kinds of Excel chart
' objects: legend keys, points and series. InitializeMetadata registers one nested action per
' subject type. Each action's CanHandle accepts only its own type id on the previous chain result.
' In setting mode, Execute writes the script's double value and passes the previous result through
' unchanged. Otherwise it reads the current value and wraps it as a script double.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports UIAOffice.excel

<Export(GetType(IElementResolver))>
Public Class PictureUnit2Resolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' There is one action for each type id listed in SubjectTypeIds, so adding a subject type
    ''' means adding both an id there and an action here.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim a_0 As New action_legendkey_pictureunit2(ResolverActionAttributes.None)
        _actions.Add(a_0)

        Dim a_1 As New action_point_pictureunit2(ResolverActionAttributes.None)
        _actions.Add(a_1)

        Dim a_2 As New action_series_pictureunit2(ResolverActionAttributes.None)
        _actions.Add(a_2)


    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PictureUnit2"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject ids are joined with commas, one per registered action: legend key, point
            ' and series, in the same order as the actions above.
            Return ExcelLegendKeyType.Id & "," & ExcelPointType.Id & "," & ExcelSeriesType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.pictureunit2"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "pictureunit2"
        End Get
    End Property

    Public Class action_legendkey_pictureunit2
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)

            MyBase.New("legendkey", attributes, ExcelLegendKeyType.Id, cyrevan.script.common.DoubleType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver as IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelLegendKeyType.Id Then
                Return True
            Else
                Return False
            End If

        End Function


        Public Overrides Function Execute(resolver as IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' A write leaves accessor.result on the previous result, not a new double, so the
            ' chain still refers to the same legend key after the assignment. A read replaces it
            ' with the value.
            If accessor.isSettingValue Then

                ' The double value is held as a Double for the late-bound assignment.
                Dim val As Double = accessor.value.DoubleVal
                Dim obj As Object = accessor.prev.result.Obj
                obj.PictureUnit2 = val
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else

                Dim obj As Object = accessor.prev.result.Obj
                ' The value is read as Object because the late-bound property type is known only
                ' at run time, and DoubleType.Result then wraps it as the double result type
                ' declared in ResultTypeIds.
                Dim val As Object = obj.PictureUnit2
                accessor.result = cyrevan.script.common.DoubleType.Result( val )
                accessor.resolved = True

            End If

            Return accessor.result

        End Function


    End Class

    Public Class action_point_pictureunit2
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)

            MyBase.New("point", attributes, ExcelPointType.Id, cyrevan.script.common.DoubleType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver as IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' This is the same type gate as the legend-key action, keyed on the point type id
            ' instead.
            If accessor.prev.result.TypeId = ExcelPointType.Id Then
                Return True
            Else
                Return False
            End If

        End Function


        Public Overrides Function Execute(resolver as IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' The body matches the legend-key and series actions line for line, so a change to
            ' either the set or the get path should be kept in step across all three.
            If accessor.isSettingValue Then

                Dim val As Double = accessor.value.DoubleVal
                Dim obj As Object = accessor.prev.result.Obj
                obj.PictureUnit2 = val
                ' Returning the previous result keeps the chain positioned on the point after a
                ' write.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else

                Dim obj As Object = accessor.prev.result.Obj
                Dim val As Object = obj.PictureUnit2
                accessor.result = cyrevan.script.common.DoubleType.Result( val )
                accessor.resolved = True

            End If

            Return accessor.result

        End Function


    End Class

    Public Class action_series_pictureunit2
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)

            MyBase.New("series", attributes, ExcelSeriesType.Id, cyrevan.script.common.DoubleType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver as IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' Series subjects pass only on an exact match with the series type id, so a point or
            ' legend key is left to its own action.
            If accessor.prev.result.TypeId = ExcelSeriesType.Id Then
                Return True
            Else
                Return False
            End If

        End Function


        ''' <summary>
        ''' A write returns the series result itself, and a read returns the double, following the
        ''' same rule as the other two actions.
        ''' </summary>
        Public Overrides Function Execute(resolver as IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then

                Dim val As Double = accessor.value.DoubleVal
                Dim obj As Object = accessor.prev.result.Obj
                obj.PictureUnit2 = val
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else

                Dim obj As Object = accessor.prev.result.Obj
                Dim val As Object = obj.PictureUnit2
                accessor.result = cyrevan.script.common.DoubleType.Result( val )
                accessor.resolved = True

            End If

            Return accessor.result

        End Function


    End Class


End Class
