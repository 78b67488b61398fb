''' <summary>
''' Holds the settings for one reconstruction job as plain public fields: the scan directory, the
''' volume origin and size, binning and view skipping, outlier and correction switches, air, water
''' and bone calibration values, rotation geometry, and whether to run locally or on a given host
''' and port. It has no methods or checks.
''' </summary>
Public Class ReconInterfaceData
    'General Exam Info

    Public ScanDirectory As String
    Public x_origin As Integer
    Public y_origin As Integer
    Public z_origin As Integer
    Public x_size As Integer
    Public y_size As Integer
    Public z_size As Integer
    Public x_bin_size As Integer
    Public z_bin_size As Integer
    Public view_skip As Integer


    Public replace_hi_outlier As Boolean
    Public replace_lo_outlier As Boolean
    Public perform_long_term_correction As Boolean
    Public strip_normalize As Boolean
    Public hi_dynamic_range As Boolean


    Public air_value As Decimal
    Public water_value As Decimal
    Public bone_value As Integer
    Public kernel_size As Integer

    Public centre_of_rotation As Decimal
    Public reconstruction_angle As Decimal
    Public float_slice As Boolean

    Public use_convolution_method As Boolean
    Public reflect_in_x As Boolean

    Public local_recon As Boolean
    Public recon_host As String
    Public recon_port As Integer

End Class
