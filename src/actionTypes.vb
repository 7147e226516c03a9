''' <summary>
''' Members take implicit values in declaration order from 0. Add new actions at the end:
''' inserting one shifts every later value, which changes any number already saved or compared.
''' </summary>
Public Enum actionTypes
    ''' <summary>
    ''' Raised by the add component action
    ''' </summary>
    ''' <remarks></remarks>
    canvasAddDDComponent

    ''' <summary>
    ''' Raised by the K key action
    ''' </summary>
    ''' <remarks></remarks>
    canvasChangeDDComponentState

    ''' <summary>
    ''' Raised by the delete action
    ''' </summary>
    ''' <remarks></remarks>
    canvasRemoveDDComponent

    ''' <summary>
    ''' Raised by the K key action
    ''' </summary>
    ''' <remarks></remarks>
    canvasChangeDDComponentsState

    ''' <summary>
    ''' Raised by changing the layer or zindex of a component
    ''' </summary>
    ''' <remarks></remarks>
    canvasOrderChanged

    ''' <summary>
    ''' Raised by the add a XML "ExternalData node" to the XML file
    ''' </summary>
    ''' <remarks></remarks>
    canvasAddExternalData

    ''' <summary>
    ''' Raised by the remove a XML "ExternalData node" form the XML file
    ''' </summary>
    ''' <remarks></remarks>
    canvasRemoveExternalData

End Enum
