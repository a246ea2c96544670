/*
 * Declares enumerations for range editor inputs, lookup tables, device command argument formats,
 * editor control kinds and controller models.
 */
using System;
using System.ComponentModel;

namespace PrilaTro.TreeHelpers
{
    /// <summary>
    /// IRangeEditorSupport.GetLiveInput takes this value to pick which live input to return.
    /// </summary>
    public enum RangeEditorType
    {
        AIN,

        PIN
    }

    public enum LookupType
    {
        Custom,

        COMMAND_PRIORITY,

        ENABLE_DISABLE,

        ENCODER_USE,

        DIN_ACTION,

        DIN_LEVEL,

        DOUT_TRIGGER,

        APIN_LIN,

        AIN_MODE,

        APIN_USE,

        PIN_MODE,

        PWB_SCSENSITIVITY,

        OPERATING_MODE,

        MOT_ACCELRATION_MODE,

        PID_MODE
    }

    public enum DeviceCommandArgumentsType
    {
        String,

        IntegerValue,

        IntegerList,

        /// <summary>
        /// Browsable(false) hides the bit kinds from property grids that honour it; code can still
        /// use them.
        /// </summary>
        [Browsable(false)]
        BitValue,

        [Browsable(false)]
        BitList
    }

    public enum ControlType
    {
        None,

        NumericTextBox,

        ComboBox,

        CheckComboBox,

        RangeEditor,

        StringTextBox,

        FloatTextBox
    }

    public enum ControllerModel
    {
        Undefined,

        ControlBoard,

        PowerBoard
    }
}
