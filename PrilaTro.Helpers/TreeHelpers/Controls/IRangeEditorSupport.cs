using System;

namespace PrilaTro.TreeHelpers.Controls
{
    /// <summary>
    /// Implemented by the host so a range editor can send device commands and read live AIN or PIN
    /// input.
    /// </summary>
    public interface IRangeEditorSupport
    {
        /// <summary>
        /// Sends the command.
        /// </summary>
        /// <param name="command">The command.</param>
        void SendCommand(String command);

        /// <summary>
        /// Gets the live input.
        /// </summary>
        /// <param name="rangeEditorType">Type of the range editor.</param>
        String[] GetLiveInput(RangeEditorType rangeEditorType);

        /// <summary>
        /// Gets the folder of the tree files.
        /// </summary>
        String TreesPath { get; }
    }
}
