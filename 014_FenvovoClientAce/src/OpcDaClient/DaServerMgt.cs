/*
 * Wraps an internal OPC DA client object behind a public API of the same shape, converting between
 * public and internal item, value, browse and property types on every call. Each public method
 * copies the caller's wrapper objects into freshly built internal arrays, calls the matching
 * internal method, then writes the results back into the caller's objects or into new public
 * wrappers. Internal OPCExceptions from those calls are rethrown as the public OPCException
 * wrapping the original. Events from the internal object are hooked once in the constructor and
 * re-raised with public types. Dispose and the finalizer disconnect the internal object if it is
 * still connected.
 */
using System;
using System.Collections.Generic;

namespace Fenvovo.ClientAce.OpcDaClient
{
    public class DaServerMgt : IDisposable
    {
        #region Public members

        #region Properties

        public bool IsConnected
        {
            // Read from the internal object on each access; nothing is cached in this class.
            get { return m_DaServerMgt.IsConnected; }
        }

        public ServerState ServerState
        {
            // The internal state enum is cast to the public one by underlying value, so a state
            // reads correctly only while both enums give it the same number.
            get { return (ServerState)m_DaServerMgt.ServerState; }
        }

        #endregion

        /// <summary>
        /// These signatures mirror the internal event signatures but carry public wrapper types;
        /// the private handlers near the end build those wrappers before raising the public events.
        /// </summary>
        public delegate void DataChangedEventHandler(int clientSubscription, bool allQualitiesGood, bool noErrors, ItemValueCallback[] itemValues);
        public delegate void ReadCompletedEventHandler(int transactionHandle, bool allQualitiesGood, bool noErrors, ItemValueCallback[] itemValues);
        public delegate void WriteCompletedEventHandler(int transactionHandle, bool noErrors, ItemResultCallback[] itemResults);
        public delegate void ServerStateChangedEventHandler(int clientHandle, ServerState state);

        #endregion


        #region Private memebers - encapsulated object

        /// <summary>
        /// Created together with the wrapper and never replaced, so every property, method and
        /// event of one instance works on the same internal connection.
        /// </summary>
        private OpcDaClientInternal.DaServerMgt m_DaServerMgt = new OpcDaClientInternal.DaServerMgt();
        
        #endregion

        /// <summary>
        /// Default constructor of DaServerMgt.
        /// </summary>
        public DaServerMgt()
        {
            // Register handlers from encapsulated object.
            m_DaServerMgt.DataChanged += new OpcDaClientInternal.DaServerMgt.DataChangedEventHandler(m_DaServerMgt_DataChanged);
            // All four internal events are hooked in the constructor, before any Connect, so
            // notifications raised during or after connecting are forwarded; the handlers are
            // never detached.
            m_DaServerMgt.ReadCompleted += new OpcDaClientInternal.DaServerMgt.ReadCompletedEventHandler(m_DaServerMgt_ReadCompleted);
            m_DaServerMgt.WriteCompleted += new OpcDaClientInternal.DaServerMgt.WriteCompletedEventHandler(m_DaServerMgt_WriteCompleted);
            m_DaServerMgt.ServerStateChanged += new OpcDaClientInternal.DaServerMgt.ServerStateChangedEventHandler(m_DaServerMgt_ServerStateChanged);
        }

        /// <summary>
        /// connectFailed comes straight from the internal call. Only
        /// OpcDaClientInternal.OPCException is converted to the public type; any other exception
        /// propagates unchanged, as in every method here.
        /// </summary>
        public void Connect(string url, int clientHandle, ref ConnectInfo connectInfo, out bool connectFailed)
        {
            try
            {
                // The caller's internal connect info is copied into a local because a property
                // cannot be passed by ref.
                OpcDaClientInternal.ConnectInfo internalConnectInfo = connectInfo.InternalConnectInfo;
                m_DaServerMgt.Connect(url, clientHandle, ref internalConnectInfo, out connectFailed);
                // Only LocalID is written back explicitly into the caller's connect info, and only
                // when the internal call returned without throwing.
                connectInfo.InternalConnectInfo.LocalID = internalConnectInfo.LocalID;
            }
            catch (OpcDaClientInternal.OPCException ex)
            {
                // The original internal exception is handed to the public OPCException
                // constructor, so callers need to catch only the public type.
                throw new OPCException(ex);
            }
        }

        public void Disconnect()
        {
            try
            {
                // Unlike Dispose, this calls the internal Disconnect without first checking
                // IsConnected.
                m_DaServerMgt.Disconnect();
            }
            catch (OpcDaClientInternal.OPCException ex)
            {
                throw new OPCException(ex);
            }
        }

        /// <summary>
        /// maxAge is passed through unchanged. The conversion runs outside the try, so a null
        /// itemIdentifiers array raises NullReferenceException rather than OPCException.
        /// </summary>
        public ReturnCode Read(int maxAge, ref ItemIdentifier[] itemIdentifiers, out ItemValue[] itemValues)
        {
            // Convert Itemidentifiers to InternalItemIndentifiers
            OpcDaClientInternal.ItemIdentifier[] internalItemIdentifier = new OpcDaClientInternal.ItemIdentifier[itemIdentifiers.Length];
            OpcDaClientInternal.ItemValue[] internalItemValue = null;
            // Identifiers are converted by position, so index i in the internal array always
            // refers to itemIdentifiers[i], which lets the results be written back by the same
            // index.
            for (int i = 0; i < itemIdentifiers.Length; i++)
                internalItemIdentifier[i] = itemIdentifiers[i].InternalItemIdentifier;

            OpcDaClientInternal.ReturnCode rc;
            try
            {
                rc = m_DaServerMgt.Read(maxAge, ref internalItemIdentifier, out internalItemValue);
            }
            catch (OpcDaClientInternal.OPCException ex)
            {
                throw new OPCException(ex);
            }
            // The loop below pairs itemValues[i] with itemIdentifiers[i], so it relies on the
            // internal read returning one value per identifier; three identifiers need three
            // returned values.
            itemValues = new ItemValue[internalItemValue.Length];

            // Convert internal structure back to ItemIdentifiers and Itemvalues.
            for (int i = 0; i < itemIdentifiers.Length; i++)
            {
                // Written back because the internal call takes the array by ref; whatever it
                // leaves at each index ends up on the caller's identifier objects.
                itemIdentifiers[i].InternalItemIdentifier = internalItemIdentifier[i];
                itemValues[i] = new ItemValue();
                itemValues[i].InternalItemValue = internalItemValue[i];
            }
            // The internal return code is cast to the public enum by underlying value; every
            // method returning ReturnCode does the same.
            return (ReturnCode)rc;
        }


        public ReturnCode Write(ref ItemIdentifier[] itemIdentifiers, ItemValue[] itemValues)
        {
            // Checked before any conversion or server call: three identifiers with two values
            // throw ArgumentException and nothing is sent. The parameter name given lists both
            // arrays.
            if (itemIdentifiers.Length != itemValues.Length)
                throw new System.ArgumentException("Array must have the same length", "itemIdentifiers itemValues");

            // Convert Itemidentifiers and Itemvalues to InternalItemIndentifiers and InternalItemvalues.
            OpcDaClientInternal.ItemIdentifier[] internalItemIdentifier = new OpcDaClientInternal.ItemIdentifier[itemIdentifiers.Length];
            OpcDaClientInternal.ItemValue[] internalItemValue = new OpcDaClientInternal.ItemValue[itemValues.Length];
            for (int i = 0; i < itemIdentifiers.Length; i++)
            {
                internalItemIdentifier[i] = itemIdentifiers[i].InternalItemIdentifier;
                internalItemValue[i] = itemValues[i].InternalItemValue;
            }

            OpcDaClientInternal.ReturnCode rc;
            try 
            {
                // Values are not passed by ref, but the internal call receives the array itself,
                // and its elements are copied back into the caller's objects below.
                rc = m_DaServerMgt.Write(ref internalItemIdentifier, internalItemValue);
            }
            catch (OpcDaClientInternal.OPCException ex)
            {
                throw new OPCException(ex);
            }

            // Convert internal structure back to ItemIdentifiers and Itemvalues.
            for (int i = 0; i < itemIdentifiers.Length; i++)
            {
                itemIdentifiers[i].InternalItemIdentifier = internalItemIdentifier[i];
                // Values are copied back as well as identifiers, so each caller ItemValue ends up
                // holding whatever internal value sits at its index after the call.
                itemValues[i].InternalItemValue = internalItemValue[i];
            }
            return (ReturnCode)rc;
        }

        /// <summary>
        /// Only starts the read and returns no values; results arrive later through ReadCompleted,
        /// which forwards the internal transaction handle unchanged so it can be compared with the
        /// transactionHandle given here.
        /// </summary>
        public ReturnCode ReadAsync(int transactionHandle, int maxAge, ref ItemIdentifier[] itemIdentifiers)
        {
            OpcDaClientInternal.ItemIdentifier[] internalItemIdentifier = new OpcDaClientInternal.ItemIdentifier[itemIdentifiers.Length];
            for (int i = 0; i < itemIdentifiers.Length; i++)
                internalItemIdentifier[i] = itemIdentifiers[i].InternalItemIdentifier;

            OpcDaClientInternal.ReturnCode rc;
            try
            {
                rc = m_DaServerMgt.ReadAsync(transactionHandle, maxAge, ref internalItemIdentifier);
            }
            catch (OpcDaClientInternal.OPCException ex)
            {
                throw new OPCException(ex);
            }

            for (int i = 0; i < itemIdentifiers.Length; i++)
                itemIdentifiers[i].InternalItemIdentifier = internalItemIdentifier[i];
            return (ReturnCode)rc;
        }

        /// <summary>
        /// Same length check and two-way conversion as Write; per-item results arrive later through
        /// WriteCompleted along with a transaction handle.
        /// </summary>
        public ReturnCode WriteAsync(int transactionHandle, ref ItemIdentifier[] itemIdentifiers, ItemValue[] itemValues)
        {
            if (itemIdentifiers.Length != itemValues.Length)
                throw new System.ArgumentException("Array must have the same length", "itemIdentifiers itemValues");

            // Convert Itemidentifiers and Itemvalues to InternalItemIndentifiers and InternalItemvalues.
            OpcDaClientInternal.ItemIdentifier[] internalItemIdentifier = new OpcDaClientInternal.ItemIdentifier[itemIdentifiers.Length];
            OpcDaClientInternal.ItemValue[] internalItemValue = new OpcDaClientInternal.ItemValue[itemValues.Length];
            for (int i = 0; i < itemIdentifiers.Length; i++)
            {
                internalItemIdentifier[i] = itemIdentifiers[i].InternalItemIdentifier;
                internalItemValue[i] = itemValues[i].InternalItemValue;
            }

            OpcDaClientInternal.ReturnCode rc;
            try
            {
                rc = m_DaServerMgt.WriteAsync(transactionHandle, ref internalItemIdentifier, internalItemValue);
            }
            catch (OpcDaClientInternal.OPCException ex)
            {
                throw new OPCException(ex);
            }

            // Convert internal structure back to ItemIdentifiers and Itemvalues.
            for (int i = 0; i < itemIdentifiers.Length; i++)
            {
                itemIdentifiers[i].InternalItemIdentifier = internalItemIdentifier[i];
                itemValues[i].InternalItemValue = internalItemValue[i];
            }
            return (ReturnCode)rc;
        }

        /// <summary>
        /// revisedUpdateRate and serverSubscription come straight from the internal call.
        /// serverSubscription is the handle that the SubscriptionModify overloads,
        /// SubscriptionAddItems, SubscriptionRemoveItems and SubscriptionCancel take, while
        /// DataChanged reports clientSubscription.
        /// </summary>
        public ReturnCode Subscribe(int clientSubscription, bool active, int updateRate, out int revisedUpdateRate, float deadband, ref ItemIdentifier[] itemIdentifiers, out int serverSubscription)
        {
            // Convert Itemidentifiers to InternalItemIndentifiers
            OpcDaClientInternal.ItemIdentifier[] internalItemIdentifier = new OpcDaClientInternal.ItemIdentifier[itemIdentifiers.Length];
            for (int i = 0; i < itemIdentifiers.Length; i++)
                internalItemIdentifier[i] = itemIdentifiers[i].InternalItemIdentifier;

            OpcDaClientInternal.ReturnCode rc;
            try
            {
                rc = m_DaServerMgt.Subscribe(clientSubscription, active, updateRate, out revisedUpdateRate, deadband, ref internalItemIdentifier, out serverSubscription);
            }
            catch (OpcDaClientInternal.OPCException ex)
            {
                throw new OPCException(ex);
            }

            // Convert internal structure back to ItemIdentifiers.
            for (int i = 0; i < itemIdentifiers.Length; i++)
                itemIdentifiers[i].InternalItemIdentifier = internalItemIdentifier[i];
            return (ReturnCode)rc;
        }

        /// <summary>
        /// One of four overloads, each forwarding to the internal overload with the same
        /// parameters: this one sets active state, update rate and deadband together, the others
        /// set one of them each.
        /// </summary>
        public ReturnCode SubscriptionModify(int serverSubscription, bool active, int updateRate, out int revisedUpdateRate, float deadband)
        {
            OpcDaClientInternal.ReturnCode rc;
            try
            {
                rc = m_DaServerMgt.SubscriptionModify(serverSubscription, active, updateRate, out revisedUpdateRate, deadband);
            }
            catch (OpcDaClientInternal.OPCException ex)
            {
                throw new OPCException(ex);
            }
            return (ReturnCode)rc;
        }

        public ReturnCode SubscriptionModify(int serverSubscription, bool active)
        {
            OpcDaClientInternal.ReturnCode rc;
            try
            {
                rc = m_DaServerMgt.SubscriptionModify(serverSubscription, active);
            }
            catch (OpcDaClientInternal.OPCException ex)
            {
                throw new OPCException(ex);
            }
            return (ReturnCode)rc;
        }

        /// <summary>
        /// Only this single-setting overload reports a revised update rate, taken directly from the
        /// internal call.
        /// </summary>
        public ReturnCode SubscriptionModify(int serverSubscription, int updateRate, out int revisedUpdateRate)
        {
            OpcDaClientInternal.ReturnCode rc;
            try
            {
                rc = m_DaServerMgt.SubscriptionModify(serverSubscription, updateRate, out revisedUpdateRate);
            }
            catch (OpcDaClientInternal.OPCException ex)
            {
                throw new OPCException(ex);
            }
            return (ReturnCode)rc;
        }

        public ReturnCode SubscriptionModify(int serverSubscription, float deadband)
        {
            OpcDaClientInternal.ReturnCode rc;
            try
            {
                rc = m_DaServerMgt.SubscriptionModify(serverSubscription, deadband);
            }
            catch (OpcDaClientInternal.OPCException ex)
            {
                throw new OPCException(ex);
            }
            return (ReturnCode)rc;
        }

        /// <summary>
        /// Works on the server handle returned by Subscribe; identifiers are converted and written
        /// back by index just as in Subscribe.
        /// </summary>
        public ReturnCode SubscriptionAddItems(int serverSubscription, ref ItemIdentifier[] itemIdentifiers)
        {
            // Convert Itemidentifiers to InternalItemIndentifiers
            OpcDaClientInternal.ItemIdentifier[] internalItemIdentifier = new OpcDaClientInternal.ItemIdentifier[itemIdentifiers.Length];
            for (int i = 0; i < itemIdentifiers.Length; i++)
                internalItemIdentifier[i] = itemIdentifiers[i].InternalItemIdentifier;

            OpcDaClientInternal.ReturnCode rc;
            try
            {
                rc = m_DaServerMgt.SubscriptionAddItems(serverSubscription, ref internalItemIdentifier);
            }
            catch (OpcDaClientInternal.OPCException ex)
            {
                throw new OPCException(ex);
            }

            // Convert internal structure back to ItemIdentifiers.
            for (int i = 0; i < itemIdentifiers.Length; i++)
                itemIdentifiers[i].InternalItemIdentifier = internalItemIdentifier[i];
            return (ReturnCode)rc;
        }

        /// <summary>
        /// The caller's identifiers are written back after removal too, so per-item changes made by
        /// the internal call reach the caller.
        /// </summary>
        public ReturnCode SubscriptionRemoveItems(int serverSubscription, ref ItemIdentifier[] itemIdentifiers)
        {
            // Convert Itemidentifiers to InternalItemIndentifiers
            OpcDaClientInternal.ItemIdentifier[] internalItemIdentifier = new OpcDaClientInternal.ItemIdentifier[itemIdentifiers.Length];
            for (int i = 0; i < itemIdentifiers.Length; i++)
                internalItemIdentifier[i] = itemIdentifiers[i].InternalItemIdentifier;

            OpcDaClientInternal.ReturnCode rc;
            try
            {
                rc = m_DaServerMgt.SubscriptionRemoveItems(serverSubscription, ref internalItemIdentifier);
            }
            catch (OpcDaClientInternal.OPCException ex)
            {
                throw new OPCException(ex);
            }

            // Convert internal structure back to ItemIdentifiers.
            for (int i = 0; i < itemIdentifiers.Length; i++)
                itemIdentifiers[i].InternalItemIdentifier = internalItemIdentifier[i];
            return (ReturnCode)rc;
        }

        /// <summary>
        /// Unlike the other subscription calls it returns no code; a failure reaches the caller
        /// here only as an OPCException.
        /// </summary>
        public void SubscriptionCancel(int serverSubscription)
        {
            try
            {
                m_DaServerMgt.SubscriptionCancel(serverSubscription);
            }
            catch (OpcDaClientInternal.OPCException ex)
            {
                throw new OPCException(ex);
            }
        }


        /// <summary>
        /// continuationPoint is passed by ref straight through, so whatever the internal call
        /// stores there reaches the caller; moreElements also comes directly from the internal
        /// call.
        /// </summary>
        public ReturnCode Browse(
            string itemName, 
            string itemPath, 
            ref string continuationPoint, 
            int maxElementsReturned, 
            BrowseFilter browseFilter,
            int[] propertyIDs,
            bool returnAllProperties,
            bool returnPropertyValues,
            out BrowseElement[] browseElements,
            out bool moreElements)
        {
            // List up the result from the internal func.
            OpcDaClientInternal.BrowseElement[] internalBrowseElements = null;
            OpcDaClientInternal.ReturnCode rc;
            try 
            {   
                // browseFilter is cast to the internal enum by underlying value, so both filter
                // enums must give each filter the same number.
                rc = m_DaServerMgt.Browse(itemName, itemPath, ref continuationPoint, maxElementsReturned,
                (OpcDaClientInternal.BrowseFilter)browseFilter, propertyIDs, returnAllProperties, returnPropertyValues,
                out internalBrowseElements, out moreElements);
            }
            catch (OpcDaClientInternal.OPCException ex)
            {
                throw new OPCException(ex);
            }


            // Convert internal structure to public available structure.
            browseElements = new BrowseElement[internalBrowseElements.Length];
            // Each internal element gets a new public wrapper; an empty internal result yields an
            // empty public array rather than null.
            for (int i = 0; i < internalBrowseElements.Length; i++)
            {
                browseElements[i] = new BrowseElement();
                browseElements[i].InternalBrowseElement = internalBrowseElements[i];
            }

            return (ReturnCode)rc;
        }


        /// <summary>
        /// propertyIDs and both flags pass through unchanged; only identifiers and the resulting
        /// properties are converted.
        /// </summary>
        public ReturnCode GetProperties(
            ref ItemIdentifier[] itemIdentifiers,
            int[] propertyIDs,
            bool returnAllProperties,
            bool returnPropertyValues,
            out ItemProperties[] itemProperties)
        
        {
            // Convert Itemidentifiers to InternalItemIndentifiers
            OpcDaClientInternal.ItemIdentifier[] internalItemIdentifier = new OpcDaClientInternal.ItemIdentifier[itemIdentifiers.Length];
            for (int i = 0; i < itemIdentifiers.Length; i++)
                internalItemIdentifier[i] = itemIdentifiers[i].InternalItemIdentifier;

            // List up the result from the internal func.
            OpcDaClientInternal.ItemProperties[] internalItemProperties = null;

            OpcDaClientInternal.ReturnCode rc;
            try
            {
                rc = m_DaServerMgt.GetProperties(ref internalItemIdentifier, propertyIDs, returnAllProperties, returnPropertyValues, out internalItemProperties);
            }
            catch (OpcDaClientInternal.OPCException ex)
            {
                throw new OPCException(ex);
            }

            // Identifiers are written back by index before the property results are wrapped, using
            // the same positional pairing as the other methods.
            for (int i = 0; i < itemIdentifiers.Length; i++)
                itemIdentifiers[i].InternalItemIdentifier = internalItemIdentifier[i];

            // Convert internal structure to public available structure.
            itemProperties = new ItemProperties[internalItemProperties.Length];
            // Sized from the internal result rather than from the identifier count, so the two
            // arrays need not have equal length here.
            for (int i = 0; i < internalItemProperties.Length; i++)
            {
                itemProperties[i] = new Fenvovo.ClientAce.OpcDaClient.ItemProperties();
                itemProperties[i].InternalItemProperties = internalItemProperties[i];
            }

            return (ReturnCode)rc;
        }
        #region Events

        // Events which is provided by the DaServerMgt.
        public event DataChangedEventHandler DataChanged;
        public event ReadCompletedEventHandler ReadCompleted;
        public event ServerStateChangedEventHandler ServerStateChanged;
        public event WriteCompletedEventHandler WriteCompleted;


        // Eventhandlers for events from the encapsulated Object, which should be provided by the DaServerMgt.
        private void m_DaServerMgt_DataChanged(int clientSubscription, bool allQualitiesGood, bool noErrors, OpcDaClientInternal.ItemValueCallback[] itemValues)
        {
            // Conversion is skipped when no handler is attached, so an unused event allocates no
            // wrappers.
            if (DataChanged != null)
            {
                ItemValueCallback[] publicItemValues = new ItemValueCallback[itemValues.Length];
                for (int i = 0; i < itemValues.Length; i++)
                {
                    publicItemValues[i] = new ItemValueCallback();
                    publicItemValues[i].InternalItemValueCallback = itemValues[i];
                }
                // Raised on whichever thread the internal object raised its event on; this class
                // adds no thread switching.
                DataChanged(clientSubscription, allQualitiesGood, noErrors, publicItemValues);
            }
        }
        private void m_DaServerMgt_ServerStateChanged(int clientHandle, OpcDaClientInternal.ServerState state)
        {
            // The state is cast to the public enum by underlying value, as in the ServerState
            // property.
            if (ServerStateChanged != null)
                ServerStateChanged(clientHandle, (ServerState)state);
        }
        /// <summary>
        /// Same conversion as DataChanged, but identified by a transaction handle from ReadAsync
        /// instead of a subscription handle.
        /// </summary>
        private void m_DaServerMgt_ReadCompleted(int transactionHandle, bool allQualitiesGood, bool noErrors, OpcDaClientInternal.ItemValueCallback[] values)
        {
            if (ReadCompleted != null)
            {
                ItemValueCallback[] publicItemValue = new ItemValueCallback[values.Length];
                for (int i = 0; i < values.Length; i++)
                {
                    publicItemValue[i] = new ItemValueCallback();
                    publicItemValue[i].InternalItemValueCallback = values[i];
                }
                ReadCompleted(transactionHandle, allQualitiesGood, noErrors, publicItemValue);
            }
        }
        private void m_DaServerMgt_WriteCompleted(int transactionHandle, bool noErrors, OpcDaClientInternal.ItemResultCallback[] results)
        {
            if (WriteCompleted != null)
            {
                ItemResultCallback[] publicItemResult = new ItemResultCallback[results.Length];
                for (int i = 0; i < results.Length; i++)
                    publicItemResult[i] = new ItemResultCallback(results[i]);
                WriteCompleted(transactionHandle, noErrors, publicItemResult);
            }
        }
        #endregion

        #region IDisposable members
        public void Dispose()
        {
            // Disconnect runs only while connected, so repeated calls skip it. This matters
            // because the finalizer calls Dispose again if an explicit Dispose threw. Internal
            // OPCExceptions from here are not converted to the public type, unlike in
            // Disconnect().
            if (m_DaServerMgt.IsConnected)
                m_DaServerMgt.Disconnect();
            // Reached only when the disconnect above did not throw; from then on the finalizer
            // does not run for this instance.
            GC.SuppressFinalize(this);
        }
        ~DaServerMgt()
        {
            try
            {
                // Every exception is swallowed because an exception escaping a finalizer
                // terminates the process in .NET.
                Dispose();
            }
            catch (Exception)
            {
            }
        }
        #endregion
    }
}
