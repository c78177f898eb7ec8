using CydaTra.UNICORN.API.GUI.InputControls;

namespace CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty
{
    /// <summary>
    /// A Mimera box for a float; its InnerTextBox is a FloatInputBox.
    /// </summary>
    public class MimeraFloatInputBox : MimeraNumberInputBox<float, FloatInputBox>
    {
        public float FloatValue
        {
            get { return mInnerBox.FloatValue; }
            set { mInnerBox.FloatValue = value; }
        }
    }
}
