' Resolves the "parent" step for a set of Excel object kinds. Each nested action accepts a
' preceding result whose type id is its own Excel type, reads that object's Parent through late
' binding, and stores the wrapped value on the shared accessor. CanHandle runs first and looks
' only at accessor.prev.result.TypeId; Execute then assumes that check passed and does not repeat
' it. The accessor is the shared state: Execute reads accessor.prev.result and writes
' accessor.result and accessor.resolved. Every Execute shown wraps the parent as a generic
' ObjectType result except the vertical page break one, which wraps it as ExcelWorksheetType.
Imports cyrevan.script.common
Imports cyrevan.script.util
Imports cyrevan.script.excel.types
Imports System.ComponentModel.Composition
Imports UIAOffice
Partial Public Class ParentResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Parent step for table style elements objects: it accepts a previous result typed
    ''' ExcelTableStyleElementsType and yields that object's Parent as a generic object result.
    ''' </summary>
    Public Class action_tablestyleelements_parent : Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base constructor receives the keyword "tablestyleelements", the caller's
            ' attributes unchanged, the accepted input type id and the declared output type id.
            ' ObjectType.Id matches the ObjectType.Result wrapper used in Execute, so changing one
            ' means changing the other.
            MyBase.New("tablestyleelements", attributes, ExcelTableStyleElementsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The leading 1 = 1 is always true, so the outcome rests solely on the TypeId
            ' comparison, and more conditions can be added as extra AndAlso lines. If
            ' accessor.prev is Nothing, this line throws a NullReferenceException instead of
            ' returning False.
            If (1 = 1 _
                AndAlso accessor.prev.result.TypeId = ExcelTableStyleElementsType.Id _
            ) Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Meant to run only after CanHandle has accepted the step. It does not recheck the type,
        ''' so a direct call on another kind of previous result still reads that object's Parent.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' obj is declared As Object, so Parent is bound at run time against the underlying
            ' Excel object, which requires Option Strict Off. An object with no Parent member
            ' makes this line throw rather than yield Nothing.
            Dim result = obj.Parent
            ' Example: a TableStyleElements object in prev.result.Obj yields whatever its Parent
            ' returns. That value is stored as an ObjectType result, so later steps see an untyped
            ' object rather than a specific Excel type.
            accessor.result = ObjectType.Result(result)
            ' This is set only after accessor.result has been written, so if ObjectType.Result
            ' throws, resolved keeps its earlier value. The value returned is the same object that
            ' is stored in accessor.result.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Parent step for a table styles collection. It follows the same accept, read Parent, wrap
    ''' pattern as the other actions, keyed on ExcelTableStylesType.
    ''' </summary>
    Public Class action_tablestyles_parent : Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("tablestyles", attributes, ExcelTableStylesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Returns True only when the previous step produced a value tagged
            ' ExcelTableStylesType.Id; any other tag falls through to False.
            If (1 = 1 _
                AndAlso accessor.prev.result.TypeId = ExcelTableStylesType.Id _
            ) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' The Parent lookup happens at run time on the object held in the previous result. No
            ' type is checked beyond the TypeId tag that CanHandle already tested.
            Dim result = obj.Parent
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Parent step for text effect format objects, keyed on ExcelTextEffectFormatType.
    ''' </summary>
    Public Class action_texteffectformat_parent : Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("texteffectformat", attributes, ExcelTextEffectFormatType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Example: if the previous result is tagged ExcelTextEffectFormatType.Id this returns
            ' True; if it is tagged ExcelTextFrameType.Id, this action declines and the
            ' action_textframe_parent check applies instead.
            If (1 = 1 _
                AndAlso accessor.prev.result.TypeId = ExcelTextEffectFormatType.Id _
            ) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result = obj.Parent
            ' The parent is exposed as a generic object, which matches the ObjectType.Id output id
            ' passed to the base constructor.
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Parent step for text frame objects, keyed on ExcelTextFrameType.
    ''' </summary>
    Public Class action_textframe_parent : Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Input id ExcelTextFrameType.Id is separate from ExcelTextFrame2Type.Id, which the
            ' next action uses, so each frame kind is matched by its own action.
            MyBase.New("textframe", attributes, ExcelTextFrameType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (1 = 1 _
                AndAlso accessor.prev.result.TypeId = ExcelTextFrameType.Id _
            ) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' This is a late-bound call on the stored text frame object; the result is whatever
            ' that object reports as its Parent.
            Dim result = obj.Parent
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Parent step for the second text frame kind, keyed on ExcelTextFrame2Type rather than
    ''' ExcelTextFrameType.
    ''' </summary>
    Public Class action_textframe2_parent : Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("textframe2", attributes, ExcelTextFrame2Type.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches only the ExcelTextFrame2Type tag, so a result tagged ExcelTextFrameType is
            ' left to action_textframe_parent.
            If (1 = 1 _
                AndAlso accessor.prev.result.TypeId = ExcelTextFrame2Type.Id _
            ) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result = obj.Parent
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Parent step for three-D format objects, keyed on ExcelThreeDFormatType.
    ''' </summary>
    Public Class action_threedformat_parent : Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("threedformat", attributes, ExcelThreeDFormatType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts a result tagged ExcelThreeDFormatType.Id; the other arguments are ignored by
            ' this check.
            If (1 = 1 _
                AndAlso accessor.prev.result.TypeId = ExcelThreeDFormatType.Id _
            ) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result = obj.Parent
            ' The wrapping uses ObjectType, which matches the output id declared in the
            ' constructor.
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Parent step for tick labels objects, keyed on ExcelTickLabelsType.
    ''' </summary>
    Public Class action_ticklabels_parent : Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("ticklabels", attributes, ExcelTickLabelsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (1 = 1 _
                AndAlso accessor.prev.result.TypeId = ExcelTickLabelsType.Id _
            ) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' The parent is read from the tick labels object held by the previous step and is not
            ' cast to any Excel type.
            Dim result = obj.Parent
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Parent step for top-ten objects, keyed on ExcelTop10Type.
    ''' </summary>
    Public Class action_top10_parent : Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("top10", attributes, ExcelTop10Type.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The decision depends only on the previous result's TypeId; scope, context and
            ' resolver play no part.
            If (1 = 1 _
                AndAlso accessor.prev.result.TypeId = ExcelTop10Type.Id _
            ) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result = obj.Parent
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Parent step for tree view control objects, keyed on ExcelTreeviewControlType.
    ''' </summary>
    Public Class action_treeviewcontrol_parent : Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("treeviewcontrol", attributes, ExcelTreeviewControlType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (1 = 1 _
                AndAlso accessor.prev.result.TypeId = ExcelTreeviewControlType.Id _
            ) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' This is a late-bound read; a failure inside the Parent call propagates out of
            ' Execute before accessor.result or accessor.resolved are changed.
            Dim result = obj.Parent
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Parent step for a single trendline, keyed on ExcelTrendlineType; the trendlines collection
    ''' has its own action below.
    ''' </summary>
    Public Class action_trendline_parent : Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("trendline", attributes, ExcelTrendlineType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Example: a previous result tagged ExcelTrendlineType.Id returns True here, while one
            ' tagged ExcelTrendlinesType.Id returns False and is handled by
            ' action_trendlines_parent.
            If (1 = 1 _
                AndAlso accessor.prev.result.TypeId = ExcelTrendlineType.Id _
            ) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result = obj.Parent
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Parent step for a trendlines collection, keyed on ExcelTrendlinesType.
    ''' </summary>
    Public Class action_trendlines_parent : Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("trendlines", attributes, ExcelTrendlinesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (1 = 1 _
                AndAlso accessor.prev.result.TypeId = ExcelTrendlinesType.Id _
            ) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result = obj.Parent
            ' The parent of the collection is wrapped as a generic object result, the same as the
            ' single trendline action.
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Parent step for unique values objects, keyed on ExcelUniqueValuesType.
    ''' </summary>
    Public Class action_uniquevalues_parent : Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("uniquevalues", attributes, ExcelUniqueValuesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (1 = 1 _
                AndAlso accessor.prev.result.TypeId = ExcelUniqueValuesType.Id _
            ) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result = obj.Parent
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Parent step for up bars objects, keyed on ExcelUpBarsType.
    ''' </summary>
    Public Class action_upbars_parent : Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("upbars", attributes, ExcelUpBarsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (1 = 1 _
                AndAlso accessor.prev.result.TypeId = ExcelUpBarsType.Id _
            ) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result = obj.Parent
            ' Overwrites accessor.result, which held nothing from this step before; the previous
            ' step's value stays reachable through accessor.prev.result.
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Parent step for used objects collections, keyed on ExcelUsedObjectsType.
    ''' </summary>
    Public Class action_usedobjects_parent : Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("usedobjects", attributes, ExcelUsedObjectsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (1 = 1 _
                AndAlso accessor.prev.result.TypeId = ExcelUsedObjectsType.Id _
            ) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result = obj.Parent
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Parent step for validation objects, keyed on ExcelValidationType.
    ''' </summary>
    Public Class action_validation_parent : Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("validation", attributes, ExcelValidationType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (1 = 1 _
                AndAlso accessor.prev.result.TypeId = ExcelValidationType.Id _
            ) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' The Parent returned by the validation object is passed on as is; no check for
            ' Nothing is made before wrapping.
            Dim result = obj.Parent
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Parent step for a vertical page break. Unlike the other actions shown, it declares and
    ''' produces a worksheet-typed result instead of a generic object.
    ''' </summary>
    Public Class action_vpagebreak_parent : Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The output id ExcelWorksheetType.Id matches the ExcelWorksheetType.Result wrapper in
            ' Execute. Both must change together if the result kind changes.
            MyBase.New("vpagebreak", attributes, ExcelVPageBreakType.Id, ExcelWorksheetType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (1 = 1 _
                AndAlso accessor.prev.result.TypeId = ExcelVPageBreakType.Id _
            ) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result = obj.Parent
            ' The parent is wrapped as ExcelWorksheetType, so later steps can treat it as a
            ' worksheet. No type test is made here before wrapping, so the tag relies on what
            ' Parent returns for a vertical page break.
            accessor.result = ExcelWorksheetType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Parent step for a vertical page breaks collection. Unlike the single page break action, it
    ''' yields a generic ObjectType result.
    ''' </summary>
    Public Class action_vpagebreaks_parent : Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("vpagebreaks", attributes, ExcelVPageBreaksType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (1 = 1 _
                AndAlso accessor.prev.result.TypeId = ExcelVPageBreaksType.Id _
            ) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result = obj.Parent
            ' Here ObjectType is used, not ExcelWorksheetType as in action_vpagebreak_parent, so
            ' the collection's parent carries no worksheet tag.
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Parent step for walls objects, keyed on ExcelWallsType.
    ''' </summary>
    Public Class action_walls_parent : Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("walls", attributes, ExcelWallsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (1 = 1 _
                AndAlso accessor.prev.result.TypeId = ExcelWallsType.Id _
            ) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result = obj.Parent
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Parent step for a single watch object, keyed on ExcelWatchType; the watches collection is
    ''' matched separately.
    ''' </summary>
    Public Class action_watch_parent : Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("watch", attributes, ExcelWatchType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches ExcelWatchType.Id only, so a watches collection result goes to
            ' action_watches_parent.
            If (1 = 1 _
                AndAlso accessor.prev.result.TypeId = ExcelWatchType.Id _
            ) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result = obj.Parent
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Parent step for a watches collection, keyed on ExcelWatchesType.
    ''' </summary>
    Public Class action_watches_parent : Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("watches", attributes, ExcelWatchesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (1 = 1 _
                AndAlso accessor.prev.result.TypeId = ExcelWatchesType.Id _
            ) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result = obj.Parent
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Parent step for web options objects, keyed on ExcelWebOptionsType.
    ''' </summary>
    Public Class action_weboptions_parent : Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("weboptions", attributes, ExcelWebOptionsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (1 = 1 _
                AndAlso accessor.prev.result.TypeId = ExcelWebOptionsType.Id _
            ) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' The same late-bound Parent read as the other actions; the result's kind depends
            ' entirely on the object held in the previous step.
            Dim result = obj.Parent
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    Partial Public Class action_window_parent : Inherits ElementResolverAction

        ''' <summary>
        ''' Declares a window input with a generic ObjectType.Id output, using the keyword "window".
        ''' </summary>
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("window", attributes, ExcelWindowType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a previous result tagged ExcelWindowType.Id; as with the others, the
            ' leading 1 = 1 leaves the TypeId test as the sole condition.
            If (1 = 1 _
                AndAlso accessor.prev.result.TypeId = ExcelWindowType.Id _
            ) Then
                Return True
            Else
                Return False
            End If
        End Function

    End Class

End Class
