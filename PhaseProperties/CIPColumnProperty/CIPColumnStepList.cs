/*
 * Typed list of steps built on CollectionBase; the indexer and Add methods cast to and from
 * CIPColumnStep.
 */
using System;
using System.Collections.Generic;
using System.Collections;

namespace CydaTra.UNICORN.HIC.PhaseProperties.CIPColumnProperty
{
    [Serializable()]
    internal class CIPColumnStepList : CollectionBase, System.ICloneable
    {

        public void Add(CIPColumnStep seg)
        {
            this.List.Add(seg);
        }

        public void Remove(int index)
        {
            this.List.RemoveAt(index);
        }

        public void Insert(int index, CIPColumnStep step)
        {
            this.List.Insert(index, step);
        }

        public CIPColumnStep this[int i]
        {
            get { return (CIPColumnStep)this.List[i]; }
            set { this.List[i] = value; }
        }

        /// <summary>
        /// MemberwiseClone copies only the wrapper, so the clone shares its inner list with the
        /// original. CIPColumnPropertyData.Clone builds a new list instead.
        /// </summary>
        public object Clone()
        {
            return this.MemberwiseClone();
        }
       
    }
}
