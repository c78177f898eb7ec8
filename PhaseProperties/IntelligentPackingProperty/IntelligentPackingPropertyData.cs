/*
 * Holds the packing choices that the handler reads when it defines the phase, as a serializable
 * set of fields with plain get/set properties and no validation. The constructor sets the
 * defaults: packing factor 1.15 with adapter velocity 60, the approved method, the same inlets for
 * A and B, filling the system with the hydraulic chamber liquid, flow conditioning off, and all
 * column-derived values at zero. IntelligentPackingColumn starts false and gates the handler's
 * whole import sequence, so a fresh instance defines no packing steps.
 */
using System;
using CydaTra.UNICORN.API;
using CydaTra.UNICORN.API.Domain;
using CydaTra.UNICORN.API.PhaseAPI;

namespace CydaTra.UNICORN.HIC.PhaseProperties.IntelligentPackingProperty
{
    /// <summary>
    /// Formatter-based serialization stores these private fields by name, so renaming or retyping a
    /// field changes what stored settings can be read back.
    /// </summary>
    [Serializable]
    class IntelligentPackingPropertyData : PhasePropertyControlSettings
    {
        private string mInletA;
        private string mInletB;

        private string mInletForHydralicChamberLiquid;
        private string mColumnPositionForHydraulicChamber;

        private bool mFillSystemWithSelectedHydralicChamberLiquid;

        private bool mUseSameInlets;
        private float mPercB;

        private float mPackingFactor;
        private float mAdapterVelocity;

        private bool mPackWithPackFactor;
        private bool mGEApprovedPacking;
        private bool mCustomPackingSettings;
        private bool mPackingSettings;
      
        private float mFlowConditioningFlowRate;
        private float mFlowConditioningTime;
        private bool mEnableFlowConditioning;

        private float mIPHydralicArea;
        private float mIPColumnLength;

        private bool mIntelligentPackingMedia;
        private bool mIntelligentPackingColumn;

        private float mIPVolumeForConsolidationPart1;

        private float mIPPressureLimit;

        private float mSlurryConcentration;

        private string mSlurryRecipeRow1;
        private string mSlurryRecipeRow2;

        private float mEstimatedTime;

        #region --- Constructor ---

        /// <summary>
        /// Every field is given an explicit starting value here, so the object is fully usable
        /// without further setup.
        /// </summary>
        public IntelligentPackingPropertyData()
        {
            // Strings start empty rather than null, so the handler's summary concatenation and
            // list-value calls get a string.
            mInletA = String.Copy( string.Empty);
            mInletB = String.Copy( string.Empty);
            mInletForHydralicChamberLiquid = String.Copy( string.Empty);
            mColumnPositionForHydraulicChamber = String.Copy(string.Empty);
            mFillSystemWithSelectedHydralicChamberLiquid = true;

            mUseSameInlets = true;
            mPercB =0.0f;

            // Used only while PackWithPackFactor is true, which is also the default.
            mPackingFactor = 1.15f; 
            mAdapterVelocity = 60.0f;

            mEnableFlowConditioning = false;

            mPackWithPackFactor = true;
            mGEApprovedPacking = true;
            mCustomPackingSettings = false;

            mPackingSettings = true;

            mFlowConditioningFlowRate = 0.0f;
            mFlowConditioningTime = 0.0f;

            mEnableFlowConditioning = false;


            // Column-derived values stay at zero until set. With a zero area, the handler computes
            // a packing flow rate of 60 × 0 / 60 = 0.
            mIPHydralicArea = 0.0f;
            mIPColumnLength = 0.0f;

            mIntelligentPackingMedia = false;
            mIntelligentPackingColumn = false;

            mIPVolumeForConsolidationPart1 = 0.0f;

            mIPPressureLimit = 0.0f;

            mSlurryConcentration = 0.0f;

            mSlurryRecipeRow1 = string.Copy(string.Empty);
            mSlurryRecipeRow2 = string.Copy(string.Empty);

            mEstimatedTime = 0.0f;
         }

        #endregion
      

        #region --- Phase-specific member variables ---

        //Get and Set methods
        public float IPPressureLimit
        {
            // The handler writes this unchanged as the default for the Packing max pressure
            // variable.
            get
            {
                return mIPPressureLimit;
            }
            set
            {
                mIPPressureLimit = value;
            }
        }

        /// <summary>
        /// Becomes the default for the Volume for consolidation part 1 variable.
        /// </summary>
        public float IPVolumeForConsolidationPart1
        {
            get
            {
                return mIPVolumeForConsolidationPart1;
            }
            set
            {
                mIPVolumeForConsolidationPart1 = value;
            }
        }

        /// <summary>
        /// Together with GEApprovedPacking, decides whether the slurry recipe appears in the phase
        /// summary.
        /// </summary>
        public bool IntelligentPackingMedia
        {
            get
            {
                return mIntelligentPackingMedia;
            }
            set
            {
                mIntelligentPackingMedia = value;
            }
        }

        /// <summary>
        /// When false, DefineMethodPhase skips the summary and every import and only applies queued
        /// actions.
        /// </summary>
        public bool IntelligentPackingColumn
        { 
            get
            {
                return mIntelligentPackingColumn;
            }
            set
            {
                mIntelligentPackingColumn = value;
            }
        }

        /// <summary>
        /// Written as the default for the Column hardware length variable.
        /// </summary>
        public float IPColumnLength
        {
            get
            {
                return mIPColumnLength;
            }
            set
            {
                mIPColumnLength = value;
            }
        }

        /// <summary>
        /// Multiplied into the packing flow rate and also written, rounded to 3 decimals, as the
        /// hydraulic area default.
        /// </summary>
        public float IPHydralicArea
        {
            get
            {
                return mIPHydralicArea;
            }
            set
            {
                mIPHydralicArea = value;
            }
        }


        /// <summary>
        /// Applied to the IP inlet A variable only when UseSameInlets is false and BufferPro is
        /// off.
        /// </summary>
        public string InletA
        {
            get
            {
                return this.mInletA;
            }
            set
            {
                this.mInletA = value;
            }
        }

        /// <summary>
        /// Written to the hydraulic chamber inlet variable on every definition, whether or not the
        /// extra fill step is imported.
        /// </summary>
        public string InletForHydralicChamberLiquid
        {
            get
            {
                return this.mInletForHydralicChamberLiquid;
            }
            set
            {
                this.mInletForHydralicChamberLiquid = value;
            }
        }

        /// <summary>
        /// Applied to the IP inlet B variable under the same conditions as InletA.
        /// </summary>
        public string InletB
        {
            get
            {
                return this.mInletB;
            }
            set
            {
                this.mInletB = value;
            }
        }

        /// <summary>
        /// Used both as the port prefix in the connection text and as the value of the hydraulic
        /// chamber position variable.
        /// </summary>
        public string ColumnPositionForHydraulicChamber
        {
            get
            {
                return this.mColumnPositionForHydraulicChamber;
            }
            set
            {
                this.mColumnPositionForHydraulicChamber = value;
            }
        }

        /// <summary>
        /// Chooses between the shared-inlet instructions and the IP-specific inlet instructions,
        /// and is ignored when BufferPro is on.
        /// </summary>
        public bool UseSameInlets
        {
            get
            {
                return this.mUseSameInlets;
            }
            set
            {
                this.mUseSameInlets = value;
            }
        }

        /// <summary>
        /// Default Percent B of the gradient step imported into Purge Trapped Air.
        /// </summary>
        public float PercB
        {
            get
            {
                return this.mPercB;
            }
            set
            {
                this.mPercB = value;
            }
        }

        /// <summary>
        /// When true, an extra fill instruction is imported after the system flow step.
        /// </summary>
        public bool FillSystemWithSelectedHydralicChamberLiquid
        {
            get
            {
                return mFillSystemWithSelectedHydralicChamberLiquid;
            }
            set
            {
                mFillSystemWithSelectedHydralicChamberLiquid = value;
            }
        }

        /// <summary>
        /// Shown in the summary and written to the Packing factor variable only when
        /// PackWithPackFactor is true.
        /// </summary>
        public float PackingFactor
        {
            get
            {
                return this.mPackingFactor;
            }
            set
            {
                this.mPackingFactor = value;
            }
        }

        /// <summary>
        /// Shown in cm/h in the summary and converted to the packing flow rate, for example 60 with
        /// area 10 gives 10.
        /// </summary>
        public float AdapterVelocity
        {
            get
            {
                return this.mAdapterVelocity;
            }
            set
            {
                this.mAdapterVelocity = value;
            }
        }

        /// <summary>
        /// A linear velocity that the handler converts to a volumetric flow for the block default.
        /// </summary>
        public float FlowConditioningFlowRate
        {
            get
            {
                return this.mFlowConditioningFlowRate;
            }
            set
            {
                this.mFlowConditioningFlowRate = value;
            }
        }

        /// <summary>
        /// Minutes shown in the summary and written as the flow-conditioning time default.
        /// </summary>
        public float FlowConditioningTime
        {
            get
            {
                return this.mFlowConditioningTime;
            }
            set
            {
                this.mFlowConditioningTime = value;
            }
        }


        /// <summary>
        /// Controls both the flow-conditioning summary lines and the import of the Flow
        /// Conditioning block.
        /// </summary>
        public bool EnableFlowConditioning
        {
            get
            {
                return this.mEnableFlowConditioning;
            }
            set
            {
                this.mEnableFlowConditioning = value;
            }
        }

        /// <summary>
        /// True selects Consolidation part 2 with a packing factor; false selects packing to the
        /// target bed height.
        /// </summary>
        public bool PackWithPackFactor
        {
            get
            {
                return this.mPackWithPackFactor;
            }
            set
            {
                this.mPackWithPackFactor = value;
            }
        }

        /// <summary>
        /// Selects the summary's method label and, together with IntelligentPackingMedia, the
        /// slurry recipe.
        /// </summary>
        public bool GEApprovedPacking
        {
            get
            {
                return this.mGEApprovedPacking;
            }
            set
            {
                this.mGEApprovedPacking = value;
            }
        }

        public bool CustomPackingSettings
        {
            get
            {
                return this.mCustomPackingSettings;
            }
            set
            {
                this.mCustomPackingSettings = value;
            }
        }
        

        public bool PackingSettings
        {
            get
            {
                return this.mPackingSettings;
            }
            set
            {
                this.mPackingSettings = value;
            }
        }

        public float SlurryConcentration
        {
            get
            {
                return this.mSlurryConcentration;
            }
            set
            {
                this.mSlurryConcentration = value;
            }
        }

        /// <summary>
        /// Printed verbatim as the first and second recipe lines in the summary.
        /// </summary>
        public string SlurryRecipeRow1
        {
            get
            {
                return this.mSlurryRecipeRow1;
            }
            set
            {
                this.mSlurryRecipeRow1 = value;
            }
        }

        public string SlurryRecipeRow2
        {
            get
            {
                return this.mSlurryRecipeRow2;
            }
            set
            {
                this.mSlurryRecipeRow2 = value;
            }
        }

        /// <summary>
        /// Formatted with LabelEstimatedTime into the summary's bed-contact warning line.
        /// </summary>
        public float EstimatedTime
        {
            get
            {
                return this.mEstimatedTime;
            }
            set
            {
                this.mEstimatedTime = value;
            }
        }
        #endregion
    }
}
