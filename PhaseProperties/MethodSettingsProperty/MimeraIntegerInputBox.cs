using CydaTra.UNICORN.API.GUI.InputControls;

namespace CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty
{
    /// <summary>
    /// A Mimera box for a whole number; its InnerTextBox is an IntegerInputBox.
    /// </summary>
    public class MimeraIntegerInputBox : MimeraNumberInputBox<long, IntegerInputBox>
    {
        public long IntegerValue
        {
            get { return mInnerBox.IntegerValue; }
            set { mInnerBox.IntegerValue = value; }
        }
    }
}
