''' <summary>
''' Keeps the production database: one row of factory values per connected device, added on every
''' connection and kept as XML in Documents\SPECview\production_database.xml.
''' </summary>
Module database_factory_settings

    Private Const production_database_file As String = "\production_database.xml"

    ''' <summary>
    ''' Reads the existing database file, if any, adds a row with the device's serial numbers,
    ''' electronic type and version, pixel count, polynomial fit, ADC values and the current date,
    ''' and writes the table back with its schema.
    ''' </summary>
    Friend Sub production_database_entry(ByRef spectrometer_instance As spectrometer_communication)
        Dim folder_name As String = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\SPECview"
        Dim production_database As DataTable = new_production_table()

        Load_gui_defaults.check_default_directory()
        If IO.File.Exists(folder_name & production_database_file) Then
            production_database.ReadXml(folder_name & production_database_file)
        End If

        ' Rows.Add takes the column default for a value that is Nothing, e.g. a serial number the
        ' firmware did not return.
        Dim general_parameters As struct_general_parameters = spectrometer_instance.general_properties
        production_database.Rows.Add(Now, spectrometer_instance.string_comment_line_properties.device_serial_no,
                                     general_parameters._spectrometer_serial_number, general_parameters._electronic_serial_number,
                                     general_parameters._electronic_type_and_version, general_parameters._pixel_per_line,
                                     general_parameters._fit_0, general_parameters._fit_1, general_parameters._fit_2,
                                     general_parameters._fit_3, general_parameters._fit_4,
                                     general_parameters._adc_offset, general_parameters._adc_voltage_range,
                                     general_parameters._adc_resolution, general_parameters._adc_gain)

        production_database.WriteXml(folder_name & production_database_file, XmlWriteMode.WriteSchema)
    End Sub

    Private Function new_production_table() As DataTable
        Dim production_database As New DataTable("production_database")
        production_database.Columns.Add("date", GetType(System.DateTime))
        production_database.Columns.Add("device_serial_no", GetType(System.String))
        production_database.Columns.Add("spectrometer_serial_number", GetType(System.String))
        production_database.Columns.Add("electronic_serial_number", GetType(System.String))
        production_database.Columns.Add("electronic_type_and_version", GetType(System.String))
        production_database.Columns.Add("pixel_per_line", GetType(System.Int32))
        production_database.Columns.Add("fit_0", GetType(System.Single))
        production_database.Columns.Add("fit_1", GetType(System.Single))
        production_database.Columns.Add("fit_2", GetType(System.Single))
        production_database.Columns.Add("fit_3", GetType(System.Single))
        production_database.Columns.Add("fit_4", GetType(System.Single))
        production_database.Columns.Add("adc_offset", GetType(System.Int32))
        production_database.Columns.Add("adc_voltage_range", GetType(System.String))
        production_database.Columns.Add("adc_resolution", GetType(System.Int32))
        production_database.Columns.Add("adc_gain", GetType(System.Single))
        Return production_database
    End Function

End Module
