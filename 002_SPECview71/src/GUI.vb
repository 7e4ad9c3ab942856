Imports System.Math
Imports System.Threading
Imports System.Data.Odbc

Imports System.Runtime.Serialization.Formatters.Binary
Imports Microsoft.VisualBasic.FileIO.FileSystem

Imports MathNet.Numerics : Imports MathNet.Numerics.LinearRegression

Imports ZedGraph

Imports System.Security.Permissions





<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class GUI
    Inherits System.Windows.Forms.Form

    ''''''''''''''''temperature measurement here
    Friend Shared thread_temperature_measurement As Thread ''''new version for temperature measurement

    'public event
    Public Shared Event measurement_parameter_change As measurement_parameter_changeEventHandler
    ''' <summary>
    ''' Shared events belong to the class, not to one form. A handler added here keeps its target
    ''' object alive until it is removed. RaiseEvent with no handlers attached does nothing.
    ''' </summary>
    Public Shared Event device_parameter_change As device_parameter_changeEventHandler

    ''' <summary>
    ''' A Public Const is copied into each referencing assembly at compile time, so changing this
    ''' text also needs those assemblies rebuilt.
    ''' </summary>
    Public Const module_name As String = "SPECview 7" 'should be replaced by the similar type of code
    ''' <summary>
    ''' Being a Const, this count cannot change at run time, and the same rebuild rule applies.
    ''' </summary>
    Public Const const_continuous_measurement_count As Integer = 300 'continuous measurement, measure average number and then show the result
    ''' <summary>
    ''' These identifiers are strings, not numbers, so a comparison matches only the same
    ''' characters; "24" does not equal "024" or " 24".
    ''' </summary>
    Public Const nir_identifier As String = "24" '16 HEX
    Public Const uv_vis_identifier As String = "67" '16 HEX
    ''' <summary>
    ''' A Thread object can be started only once; calling Start again throws ThreadStateException,
    ''' so each run needs a new Thread. This field belongs to one form, while
    ''' thread_temperature_measurement is Shared across all forms.
    ''' </summary>
    Private thread_measurement As Threading.Thread
    ''' <summary>
    ''' These are fields, not locals, so a value left by one method is still present when another
    ''' method reads it.
    ''' </summary>
    Private temp_int As Integer 'temporary variable for integer type
    Private temp_single As Single 'temporary variable for single type
    ''' <summary>
    ''' The As Double clause applies to both names, so both are Double arrays, and each is Nothing
    ''' until assigned.
    ''' </summary>
    Private plot_data_X(), plot_data_Y() As Double 'plot data array for measurement

    'these variables need to public
    Friend instance_hardware_interface As hardware_interface

    'these variables need to public

    'the Following objects public
    Friend Shared ComSC30T As SC30TWrapper
    ''' <summary>
    ''' Shared fields hold one wrapper reference for the whole process, not one per form. The object
    ''' stays reachable until the field is set back to Nothing.
    ''' </summary>
    Friend Shared VIS_SC30T As SC30TWrapper
    Friend Shared NIR_SC30T As SC30TWrapper

    'these declarations also should be

    'define new event for status update 2011-06-27
    ''''the following are the events according to different texts behavior
    Public Shared Event event_show_status_of_operation As event_show_status_of_operationEventHandler
    ''' <summary>
    ''' These status events are Shared as well, so they can be handled without a GUI instance, and
    ''' the same handler-lifetime rule applies.
    ''' </summary>
    Public Shared Event event_close_status_of_operation As event_close_status_of_operationEventHandler
    Public Shared Event event_update_status_bar As event_update_status_barEventHandler
    Public Shared Event event_reset_status_bar As event_reset_status_barEventHandler

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents SavitzkyGolayToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
