' Declares, inside the GUI form class, the delegate types its other parts can use as callbacks for
' status text, integer pairs, dates, strings and plot series data.
Option Explicit On
Imports System.Runtime.InteropServices.Marshal
Imports System.Security.Permissions
Imports ZedGraph
Imports System.Drawing.Printing
Imports System.Math
Imports MathNet
Imports Microsoft.VisualBasic.PowerPacks
Imports MathNet.Numerics.Statistics
Imports Microsoft.VisualBasic.FileIO
Partial Public Class GUI
    Inherits System.Windows.Forms.Form

    Delegate Function deleg_empty_function() As Object
    Delegate Sub deleg_text_update_delegeate(ByVal status As String)
    Delegate Sub deleg_two_input_integers_subroutine(ByVal x As Integer, ByVal y As Integer)
    Delegate Sub deleg_date_input_subroutine(ByVal dt As Date, ByVal txt As String)
    Delegate Sub deleg_string_input_subroutine1(ByVal x As String)
    ''' <summary>
    ''' The arrays and series name are passed ByRef, so a target method can replace them and the
    ''' caller sees the new references.
    ''' </summary>
    Delegate Sub deleg_zed_plot_data(ByRef x_value As Double(), ByRef y_value As Double(), ByRef series_name As String)
    ''' <summary>
    ''' Carries two x/y array pairs and an array of series names in one call, unlike the
    ''' single-series signature above.
    ''' </summary>
    Delegate Sub deleg_zed_plot_data2(ByRef x_vis_value As Double(), ByRef y_vis_value As Double(), ByRef x_nir_value As Double(), ByRef y_nir_value As Double(), ByVal addString As String, ByRef series_name() As String)
    ''' <summary>
    ''' The handler types that follow take either no arguments or a single text argument.
    ''' </summary>
    Public Delegate Sub device_parameter_changeEventHandler()
    Public Delegate Sub event_close_status_of_operationEventHandler()
    Public Delegate Sub event_reset_status_barEventHandler()
    Public Delegate Sub event_show_status_of_operationEventHandler(ByVal txt As String)
    Public Delegate Sub event_update_status_barEventHandler(ByVal txt As String)
    Public Delegate Sub measurement_parameter_changeEventHandler()


End Class
