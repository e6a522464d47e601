/*
 * A group box that reports which of the radio buttons and check boxes placed directly inside it
 * are checked. It returns each control's displayed Text, not its Name. Controls inside nested
 * containers are not searched.
 */
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

namespace EldaRel.Forms
{
    public class IdentifyingGroupBox : GroupBox
    {
        private IContainer components = null;

        public IdentifyingGroupBox()
        {
            InitializeComponent();
        }

        public string GetSelectedRadioButtonName()
        {
            // This stays empty when no radio button is checked. If several are checked, the last
            // one in the Controls order wins.
            string selectedButtonName = "";
            foreach (Control control in Controls)
            {
                RadioButton radioButton = control as RadioButton;
                if (radioButton != null && radioButton.Checked)
                {
                    selectedButtonName = control.Text;
                }
            }
            return selectedButtonName;
        }

        public List<string> GetSelectedCheckBoxNames()
        {
            List<string> selectedCheckBoxes = new List<string>();
            foreach (Control control in Controls)
            {
                CheckBox checkBox = control as CheckBox;
                if (checkBox != null && checkBox.Checked)
                {
                    // Texts are added in Controls order, and duplicate texts are kept.
                    selectedCheckBoxes.Add(control.Text);
                }
            }
            return selectedCheckBoxes;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            components = new Container();
        }
    }
}
